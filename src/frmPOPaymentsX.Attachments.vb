' Opens the attachments for the order shown on this form and keeps the attachments link text in
' step with them. The toolbar button, the menu item and the link label all run the same flow. A
' security setting picks one of two routes: a prompt that opens one quick viewer per type, or a
' single attachment manager that gets every permitted type at once. Three permission flags decide
' which of the PO, REQ and PM types are offered. Quick viewers are cached in form fields and raise
' RecordsChanged back into handlers here, which rewrite the matching part of the link text with a
' Y/N flag and a file count.
Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass

Partial Public Class frmPOPaymentsX
    Inherits System.Windows.Forms.Form

#Region "Private Members"

    ''' <summary>
    ''' Permission flags for PO, PM and REQ attachments. In both click handlers they decide which
    ''' prompt buttons are live, whether the prompt is skipped, and which entries are passed to the
    ''' attachment manager.
    ''' </summary>
    Private _ATTCHPO As Boolean
    Private _ATTCHPM As Boolean
    Private _ATTCHRQ As Boolean

#End Region

    ''' <summary>
    ''' Opens attachments for this order. With API attachments off, the user picks a type and a
    ''' quick viewer opens; with them on, one attachment manager opens with every permitted type.
    ''' Any exception ends the click, and the user is shown its message.
    ''' </summary>
    Private Sub tsbAttachments_Click(sender As Object, e As EventArgs) Handles tsbAttachments.Click, tsmAttachments.Click
        ' Quick-viewer route. Any other value of UseAPIAttachments goes to the attachment-manager
        ' route in the Else branch.
        If UserSecurityManager.USERSEC_ATCHNEW.UseAPIAttachments = False Then
            Try
                Const ATTCH_BUTTON_NAME_PO As String = "&PO"
                Const ATTCH_BUTTON_NAME_REQ As String = "&REQ"
                Const ATTCH_BUTTON_NAME_PM As String = "P&M"

                ' A type that is not permitted keeps its button, but with one of these texts as
                ' its label. If the user picks it anyway, the guard at the top of that type's Case
                ' exits the sub.
                Const ATTCH_MESSAGE_PO As String = "PO not allowed"
                Const ATTCH_MESSAGE_REQ As String = "REQ not allowed"
                Const ATTCH_MESSAGE_PM As String = "PM not allowed"


                Dim buttons As MessageBoxButtons = MessageBoxButtons.OK
                Dim icon As MessageBoxIcon = MessageBoxIcon.Question
                Dim button As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1
                Dim DEF_BUTTON1 As String = ""
                Dim DEF_BUTTON2 As String = ""
                Dim DEF_BUTTON3 As String = ""
                Dim msg As String = "Which attachment type would you like to view?"

                ' The eight combinations of the three flags decide the prompt. All three permitted
                ' gives three live buttons. Two permitted gives one "not allowed" button. One
                ' permitted skips the prompt with a GoTo. None permitted shows a warning and
                ' exits.
                If _ATTCHPO = True And _ATTCHRQ = True And _ATTCHPM = True Then
                    buttons = MessageBoxButtons.YesNoCancel
                    button = MessageBoxDefaultButton.Button1

                    DEF_BUTTON1 = ATTCH_BUTTON_NAME_PO
                    DEF_BUTTON3 = ATTCH_BUTTON_NAME_REQ
                    DEF_BUTTON2 = ATTCH_BUTTON_NAME_PM
                ElseIf _ATTCHPO = True And _ATTCHRQ = True And _ATTCHPM = False Then
                    buttons = MessageBoxButtons.YesNoCancel
                    button = MessageBoxDefaultButton.Button1

                    DEF_BUTTON1 = ATTCH_BUTTON_NAME_PO
                    DEF_BUTTON3 = ATTCH_BUTTON_NAME_REQ
                    DEF_BUTTON2 = ATTCH_MESSAGE_PM

                ElseIf _ATTCHPO = True And _ATTCHRQ = False And _ATTCHPM = True Then
                    buttons = MessageBoxButtons.YesNoCancel
                    button = MessageBoxDefaultButton.Button1

                    DEF_BUTTON1 = ATTCH_BUTTON_NAME_PO
                    DEF_BUTTON3 = ATTCH_MESSAGE_REQ
                    DEF_BUTTON2 = ATTCH_BUTTON_NAME_PM

                ElseIf _ATTCHPO = True And _ATTCHRQ = False And _ATTCHPM = False Then
                    ' With only PO permitted, no prompt is shown. Control jumps straight into the
                    ' PO Case body, and its guard passes because _ATTCHPO is True.
                    GoTo 30
                ElseIf _ATTCHPO = False And _ATTCHRQ = True And _ATTCHPM = True Then
                    buttons = MessageBoxButtons.YesNoCancel
                    ' PO is not allowed here, so the second button (PM) is preselected instead of
                    ' the disabled PO choice.
                    button = MessageBoxDefaultButton.Button2

                    DEF_BUTTON1 = ATTCH_MESSAGE_PO
                    DEF_BUTTON3 = ATTCH_BUTTON_NAME_REQ
                    DEF_BUTTON2 = ATTCH_BUTTON_NAME_PM

                ElseIf _ATTCHPO = False And _ATTCHRQ = True And _ATTCHPM = False Then
                    ' With only REQ permitted, control jumps into the REQ Case body, so the
                    ' blank-requisition check still runs.
                    GoTo 10

                ElseIf _ATTCHPO = False And _ATTCHRQ = False And _ATTCHPM = True Then
                    GoTo 20
                ElseIf _ATTCHPO = False And _ATTCHRQ = False And _ATTCHPM = False Then
                    ' No permissions at all: warn and leave without offering any viewer.
                    buttons = MessageBoxButtons.OK
                    icon = MessageBoxIcon.Exclamation
                    msg = "You don't have viewing permission"
                    MessageBox.Show(msg, "View Attachments", buttons, icon, MessageBoxDefaultButton.Button1, "OK")
                    Exit Sub
                End If

                ' The results map Yes to PO, No to PM and OK to REQ, matching the labels in
                ' DEF_BUTTON1, DEF_BUTTON2 and DEF_BUTTON3. The third button is requested only
                ' when DEF_BUTTON3 is non-blank, and every branch that reaches here sets it.
                ' Cancel or any other result matches no Case, so the click simply ends.
                Select Case MessageBox.Show(msg, "View Attachments", buttons, icon, button, "OK", DEF_BUTTON1, DEF_BUTTON2, "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, DEF_BUTTON3 <> "", DEF_BUTTON3, 3)
                    Case Windows.Forms.DialogResult.Yes 'ATTCH PO
30:                     If _ATTCHPO = False Then Exit Sub
                        ' The viewer is cached in a field and reused on later clicks. It is
                        ' rebuilt only when missing or disposed. RemoveHandler before AddHandler
                        ' keeps exactly one subscription, so QuickViewRecordsChangedPO runs once
                        ' per change and rewrites the PO part of the link text.
                        If (_VFQ_PO Is Nothing OrElse _VFQ_PO.IsDisposed) Then
                            _VFQ_PO = New frmViewFilesQuick
                            RemoveHandler _VFQ_PO.RecordsChanged, AddressOf QuickViewRecordsChangedPO
                            AddHandler _VFQ_PO.RecordsChanged, AddressOf QuickViewRecordsChangedPO
                        End If
                        ' Loads the PO's attachments by document type value, the untrimmed PO
                        ' number, UserDiNo and the fiscal-year text. The modal dialog then blocks
                        ' until the viewer closes.
                        _VFQ_PO.GetAttachmentData(DocumentTypeAsValue(DocumentType.PurchaseOrder), qtbPONumber.Text, UserDiNo, qtbFY.Text)
                        _VFQ_PO.ShowDialog()

                    Case Windows.Forms.DialogResult.No  'ATTCH PM
20:                     If _ATTCHPM = False Then Exit Sub
                        If (_VFQ_PM Is Nothing OrElse _VFQ_PM.IsDisposed) Then
                            _VFQ_PM = New frmViewFilesQuick
                            RemoveHandler _VFQ_PM.RecordsChanged, AddressOf QuickViewRecordsChangedPM
                            AddHandler _VFQ_PM.RecordsChanged, AddressOf QuickViewRecordsChangedPM
                        End If

                        ' PM attachments are keyed by the PO number, not by a separate document
                        ' number.
                        _VFQ_PM.GetAttachmentData(DocumentTypeAsValue(DocumentType.POPayments), qtbPONumber.Text, UserDiNo, qtbFY.Text)
                        _VFQ_PM.ShowDialog()

                    Case Windows.Forms.DialogResult.OK  'ATTCH REQ
10:                     If _ATTCHRQ = False Then Exit Sub
                        ' A requisition number that is blank or "000000" counts as no requisition,
                        ' so no REQ viewer is opened.
                        If qtbReqNumber.Text.Trim = "" OrElse qtbReqNumber.Text.Trim = "000000" Then
                            MessageBox.Show("This Purchase Order does not have a requistion number.")
                            Exit Sub
                        End If

                        If (_VFQ_REQ Is Nothing OrElse _VFQ_REQ.IsDisposed) Then
                            _VFQ_REQ = New frmViewFilesQuick
                            RemoveHandler _VFQ_REQ.RecordsChanged, AddressOf QuickViewRecordsChangedREQ
                            AddHandler _VFQ_REQ.RecordsChanged, AddressOf QuickViewRecordsChangedREQ
                        End If

                        _VFQ_REQ.GetAttachmentData(DocumentTypeAsValue(DocumentType.Requisition), qtbReqNumber.Text, UserDiNo, qtbFY.Text)
                        _VFQ_REQ.ShowDialog()
                End Select
            Catch ex As Exception
                ' Any failure while preparing or showing a viewer surfaces only as its message.
                ' The click ends without retrying.
                MessageBox.Show(ex.Message)
            End Try

        Else

            Try
                ' parms lists the documents the manager shows. PMparms carries the PM entry only
                ' when PM attachments may be changed.
                Dim parms As List(Of TELTANORSystem.ModGlobal.AttachmemtParms)
                Dim PMparms As List(Of TELTANORSystem.ModGlobal.AttachmemtParms)
                Dim attachparms As TELTANORSystem.ModGlobal.AttachmemtParms = Nothing
                parms = New List(Of TELTANORSystem.ModGlobal.AttachmemtParms)
                PMparms = New List(Of TELTANORSystem.ModGlobal.AttachmemtParms)
                If _ATTCHPO = True Then

                    ' Only a blank PO number is skipped here, so a PO entry is added for any
                    ' non-blank text.
                    If qtbPONumber.Text.Trim <> "" Then
                        attachparms = New TELTANORSystem.ModGlobal.AttachmemtParms
                        attachparms.DocType = "PO"
                        attachparms.DocRef = qtbPONumber.Text.Trim
                        parms.Add(attachparms)
                    End If
                End If

                If _ATTCHRQ = True Then

                    If qtbReqNumber.Text.Trim <> "" Then
                        attachparms = New TELTANORSystem.ModGlobal.AttachmemtParms
                        attachparms.DocType = "REQ"
                        attachparms.DocRef = qtbReqNumber.Text.Trim
                        parms.Add(attachparms)
                    End If
                End If

                ' The PM entry is added whenever PM is permitted, even if the PO number is blank,
                ' since DocRef is just the trimmed PO text.
                If _ATTCHPM = True Then
                    attachparms = New TELTANORSystem.ModGlobal.AttachmemtParms
                    attachparms.DocType = "PM"
                    attachparms.DocRef = qtbPONumber.Text.Trim
                    parms.Add(attachparms)

                    ' When PM access is not read-only, a second PM entry carries a size value
                    ' taken from the user security settings.
                    If Not AttachmentsManager.GetAttachmentAccessForModule("PM").IsReadOnly Then
                        ' PadRight guarantees at least 72 characters, so the fixed-position Mid
                        ' slices below always have text to read.
                        Dim vendfs As String = ProcessRequestForUSERSEC("ATTCHFS").PadRight(72, " "c) 'USE FS 70 chars ;USERSEC-ATTCHFS
                        Dim pmfs As String = ProcessRequestForUSERSEC("ATTFSPM").PadRight(72, " "c) 'USE FS 70 chars ;USERSEC-ATTCHFSPM
                        attachparms = New TELTANORSystem.ModGlobal.AttachmemtParms
                        attachparms.DocType = "PM"
                        attachparms.DocRef = qtbPONumber.Text.Trim
                        ' The PM-specific setting wins whenever its first six characters are
                        ' non-blank. A non-numeric value there makes CInt throw, and the Catch
                        ' shows the message. Otherwise the general setting is used only if
                        ' numeric. Example: pmfs starting "2048  " gives DocSize 2048. A blank
                        ' pmfs with vendfs starting "1024xx" leaves DocSize unset.
                        If Mid(pmfs, 1, 6).Trim <> "" Then
                            attachparms.DocSize = CInt(Mid(pmfs, 1, 6).Trim)
                        ElseIf IsNumeric(Mid(vendfs, 1, 6).Trim) Then
                            attachparms.DocSize = CInt(Mid(vendfs, 1, 6).Trim)
                        End If


                        PMparms.Add(attachparms)
                    End If


                End If

                ' Only the first character matters: "Y" turns on the full-access flag passed to
                ' frmAttachments.
                Dim FullAttachmentAccess As String = ProcessRequestForUSERSEC("ATCHSU").PadRight(72, " "c) 'USE FS 70 chars ;USERSEC-ATCHSU
                Cursor.Current = Cursors.WaitCursor
                ' "APY" is the module code passed to the manager. The empty argument slot leaves
                ' that optional parameter at its default, and PMparms goes in the last position.
                Dim f As New frmAttachments(UserName, Convert.ToInt32(UserDiNo), CurrentDistRecord.Name, Convert.ToInt32(UserYear), parms, "APY", Mid(FullAttachmentAccess, 1, 1) = "Y", , PMparms)

                f.ShowDialog()
                ' A form shown with ShowDialog is not disposed when it closes, so it is released
                ' here. An exception in ShowDialog skips this call.
                f.Dispose()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same attachment flow as tsbAttachments_Click, started from the link label.
    ''' </summary>
    Private Sub lnkAttachments_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkAttachments.LinkClicked
        Try
            ' A click that is not from the left mouse button goes on only when _lnkEnterPressed is
            ' set, which lets keyboard activation through. Exceptions in this check are swallowed
            ' and the flow continues.
            If ((e.Button And MouseButtons.Left) = MouseButtons.Left) = False Then
                If _lnkEnterPressed = False Then Exit Sub
            End If

        Catch ex As Exception
            'most likely link disabled; do nothing
        End Try
        ' From here the behaviour matches tsbAttachments_Click step for step. The only difference
        ' is that the wait cursor is set before, rather than after, the ATCHSU setting is read.
        If UserSecurityManager.USERSEC_ATCHNEW.UseAPIAttachments = False Then
            Try
                Const ATTCH_BUTTON_NAME_PO As String = "&PO"
                Const ATTCH_BUTTON_NAME_REQ As String = "&REQ"
                Const ATTCH_BUTTON_NAME_PM As String = "P&M"

                Const ATTCH_MESSAGE_PO As String = "PO not allowed"
                Const ATTCH_MESSAGE_REQ As String = "REQ not allowed"
                Const ATTCH_MESSAGE_PM As String = "PM not allowed"

                Dim buttons As MessageBoxButtons = MessageBoxButtons.OK
                Dim icon As MessageBoxIcon = MessageBoxIcon.Question
                Dim button As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1
                Dim DEF_BUTTON1 As String = ""
                Dim DEF_BUTTON2 As String = ""
                Dim DEF_BUTTON3 As String = ""
                Dim msg As String = "Which attachment type would you like to view?"

                If _ATTCHPO = True And _ATTCHRQ = True And _ATTCHPM = True Then
                    buttons = MessageBoxButtons.YesNoCancel
                    button = MessageBoxDefaultButton.Button1

                    DEF_BUTTON1 = ATTCH_BUTTON_NAME_PO
                    DEF_BUTTON3 = ATTCH_BUTTON_NAME_REQ
                    DEF_BUTTON2 = ATTCH_BUTTON_NAME_PM
                ElseIf _ATTCHPO = True And _ATTCHRQ = True And _ATTCHPM = False Then
                    buttons = MessageBoxButtons.YesNoCancel
                    button = MessageBoxDefaultButton.Button1

                    DEF_BUTTON1 = ATTCH_BUTTON_NAME_PO
                    DEF_BUTTON3 = ATTCH_BUTTON_NAME_REQ
                    DEF_BUTTON2 = ATTCH_MESSAGE_PM

                ElseIf _ATTCHPO = True And _ATTCHRQ = False And _ATTCHPM = True Then
                    buttons = MessageBoxButtons.YesNoCancel
                    button = MessageBoxDefaultButton.Button1

                    DEF_BUTTON1 = ATTCH_BUTTON_NAME_PO
                    DEF_BUTTON3 = ATTCH_MESSAGE_REQ
                    DEF_BUTTON2 = ATTCH_BUTTON_NAME_PM

                ElseIf _ATTCHPO = True And _ATTCHRQ = False And _ATTCHPM = False Then
                    ' Single-permission shortcut: no prompt, straight to the PO viewer.
                    GoTo 30
                ElseIf _ATTCHPO = False And _ATTCHRQ = True And _ATTCHPM = True Then
                    buttons = MessageBoxButtons.YesNoCancel
                    button = MessageBoxDefaultButton.Button2

                    DEF_BUTTON1 = ATTCH_MESSAGE_PO
                    DEF_BUTTON3 = ATTCH_BUTTON_NAME_REQ
                    DEF_BUTTON2 = ATTCH_BUTTON_NAME_PM

                ElseIf _ATTCHPO = False And _ATTCHRQ = True And _ATTCHPM = False Then
                    GoTo 10

                ElseIf _ATTCHPO = False And _ATTCHRQ = False And _ATTCHPM = True Then
                    GoTo 20
                ElseIf _ATTCHPO = False And _ATTCHRQ = False And _ATTCHPM = False Then
                    buttons = MessageBoxButtons.OK
                    icon = MessageBoxIcon.Exclamation
                    msg = "You don't have viewing permission"
                    MessageBox.Show(msg, "View Attachments", buttons, icon, MessageBoxDefaultButton.Button1, "OK")
                    Exit Sub
                End If

                ' Yes opens PO, No opens PM and OK opens REQ, the same mapping as the toolbar
                ' handler. Any other result does nothing.
                Select Case MessageBox.Show(msg, "View Attachments", buttons, icon, button, "OK", DEF_BUTTON1, DEF_BUTTON2, "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, DEF_BUTTON3 <> "", DEF_BUTTON3, 3)

                    Case Windows.Forms.DialogResult.Yes 'ATTCH PO
30:                     If _ATTCHPO = False Then Exit Sub
                        If (_VFQ_PO Is Nothing OrElse _VFQ_PO.IsDisposed) Then
                            _VFQ_PO = New frmViewFilesQuick
                            RemoveHandler _VFQ_PO.RecordsChanged, AddressOf QuickViewRecordsChangedPO
                            AddHandler _VFQ_PO.RecordsChanged, AddressOf QuickViewRecordsChangedPO
                        End If
                        _VFQ_PO.GetAttachmentData(DocumentTypeAsValue(DocumentType.PurchaseOrder), qtbPONumber.Text, UserDiNo, qtbFY.Text)
                        _VFQ_PO.ShowDialog()
                    Case Windows.Forms.DialogResult.No  'ATTCH PM
20:                     If _ATTCHPM = False Then Exit Sub
                        If (_VFQ_PM Is Nothing OrElse _VFQ_PM.IsDisposed) Then
                            _VFQ_PM = New frmViewFilesQuick
                            RemoveHandler _VFQ_PM.RecordsChanged, AddressOf QuickViewRecordsChangedPM
                            AddHandler _VFQ_PM.RecordsChanged, AddressOf QuickViewRecordsChangedPM
                        End If

                        _VFQ_PM.GetAttachmentData(DocumentTypeAsValue(DocumentType.POPayments), qtbPONumber.Text, UserDiNo, qtbFY.Text)
                        _VFQ_PM.ShowDialog()

                    Case Windows.Forms.DialogResult.OK  'ATTCH REQ
10:                     If _ATTCHRQ = False Then Exit Sub
                        ' Blank or "000000" requisition numbers stop the REQ viewer from opening.
                        If qtbReqNumber.Text.Trim = "" OrElse qtbReqNumber.Text.Trim = "000000" Then
                            MessageBox.Show("This Purchase Order does not have a requistion number.")
                            Exit Sub
                        End If

                        If (_VFQ_REQ Is Nothing OrElse _VFQ_REQ.IsDisposed) Then
                            _VFQ_REQ = New frmViewFilesQuick
                            RemoveHandler _VFQ_REQ.RecordsChanged, AddressOf QuickViewRecordsChangedREQ
                            AddHandler _VFQ_REQ.RecordsChanged, AddressOf QuickViewRecordsChangedREQ
                        End If

                        _VFQ_REQ.GetAttachmentData(DocumentTypeAsValue(DocumentType.Requisition), qtbReqNumber.Text, UserDiNo, qtbFY.Text)
                        _VFQ_REQ.ShowDialog()

                End Select

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

        Else

            Try
                Dim parms As List(Of TELTANORSystem.ModGlobal.AttachmemtParms)
                Dim PMparms As List(Of TELTANORSystem.ModGlobal.AttachmemtParms)
                Dim attachparms As TELTANORSystem.ModGlobal.AttachmemtParms = Nothing
                parms = New List(Of TELTANORSystem.ModGlobal.AttachmemtParms)
                PMparms = New List(Of TELTANORSystem.ModGlobal.AttachmemtParms)
                If _ATTCHPO = True Then

                    If qtbPONumber.Text.Trim <> "" Then
                        attachparms = New TELTANORSystem.ModGlobal.AttachmemtParms
                        attachparms.DocType = "PO"
                        attachparms.DocRef = qtbPONumber.Text.Trim
                        parms.Add(attachparms)
                    End If
                End If

                If _ATTCHRQ = True Then

                    If qtbReqNumber.Text.Trim <> "" Then
                        attachparms = New TELTANORSystem.ModGlobal.AttachmemtParms
                        attachparms.DocType = "REQ"
                        attachparms.DocRef = qtbReqNumber.Text.Trim
                        parms.Add(attachparms)
                    End If
                End If

                If _ATTCHPM = True Then
                    attachparms = New TELTANORSystem.ModGlobal.AttachmemtParms
                    attachparms.DocType = "PM"
                    attachparms.DocRef = qtbPONumber.Text.Trim
                    parms.Add(attachparms)

                    ' Only editable PM access adds the sized PM entry to PMparms. Read-only access
                    ' leaves PMparms empty.
                    If Not AttachmentsManager.GetAttachmentAccessForModule("PM").IsReadOnly Then
                        Dim vendfs As String = ProcessRequestForUSERSEC("ATTCHFS").PadRight(72, " "c) 'USE FS 70 chars ;USERSEC-ATTCHFS
                        Dim pmfs As String = ProcessRequestForUSERSEC("ATTFSPM").PadRight(72, " "c) 'USE FS 70 chars ;USERSEC-ATTCHFSPM
                        attachparms = New TELTANORSystem.ModGlobal.AttachmemtParms
                        attachparms.DocType = "PM"
                        attachparms.DocRef = qtbPONumber.Text.Trim
                        ' The PM-specific size takes precedence. The general size is used only
                        ' when the PM value is blank and the general value is numeric.
                        If Mid(pmfs, 1, 6).Trim <> "" Then
                            attachparms.DocSize = CInt(Mid(pmfs, 1, 6).Trim)
                        ElseIf IsNumeric(Mid(vendfs, 1, 6).Trim) Then
                            attachparms.DocSize = CInt(Mid(vendfs, 1, 6).Trim)
                        End If


                        PMparms.Add(attachparms)
                    End If


                End If

                Cursor.Current = Cursors.WaitCursor
                Dim FullAttachmentAccess As String = ProcessRequestForUSERSEC("ATCHSU").PadRight(72, " "c) 'USE FS 70 chars ;USERSEC-ATCHSU
                Dim f As New frmAttachments(UserName, Convert.ToInt32(UserDiNo), CurrentDistRecord.Name, Convert.ToInt32(UserYear), parms, "APY", Mid(FullAttachmentAccess, 1, 1) = "Y", , PMparms)

                f.ShowDialog()
                ' Releases the modal manager form once the user closes it.
                f.Dispose()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Handles RecordsChanged from the PO quick viewer. The link text is a comma-separated list of
    ''' parts, and only the first part containing "PO:" is rewritten.
    ''' </summary>
    Private Sub QuickViewRecordsChangedPO(ByVal booHasAttach As Boolean)
        Dim yn As String = "N"
        If booHasAttach = True Then yn = "Y"

        Dim arr() As String = Split(lnkAttachments.Text, ",")
        For i As Integer = 0 To arr.Length - 1
            If arr(i).Contains("PO:") Then
                ' InStr is 1-based, so adding 3 keeps "PO:" plus one more character. Example: the
                ' part " PO: N" gives InStr 2 and keeps " PO: ", and a viewer with 3 files turns
                ' it into " PO: Y (3)". At least one character must follow the colon, or Substring
                ' throws.
                Dim txt As String = arr(i).Substring(0, InStr(arr(i), "PO:") + 3)
                If booHasAttach Then
                    ' The count is read from the cached PO viewer, which is the one that raised
                    ' this event.
                    arr(i) = txt + yn + " (" + CStr(_VFQ_PO.FileReceivedCount) + ")"
                Else
                    arr(i) = txt + yn
                End If
                Exit For
            End If
        Next

        ' Joining with the same comma restores every other part unchanged. If no part contains
        ' "PO:", the text is written back as it was.
        lnkAttachments.Text = Join(arr, ",")
    End Sub

    ''' <summary>
    ''' Same rewrite as the PO handler, for the first part containing "PM:", using the PM viewer's
    ''' file count.
    ''' </summary>
    Private Sub QuickViewRecordsChangedPM(ByVal booHasAttach As Boolean)
        Dim yn As String = "N"
        If booHasAttach = True Then yn = "Y"

        Dim arr() As String = Split(lnkAttachments.Text, ",")
        For i As Integer = 0 To arr.Length - 1
            If arr(i).Contains("PM:") Then
                ' As with "PO:", the kept prefix runs through one character past "PM:". For
                ' example, " PM: N" keeps " PM: ".
                Dim txt As String = arr(i).Substring(0, InStr(arr(i), "PM:") + 3)
                If booHasAttach Then
                    arr(i) = txt + yn + " (" + CStr(_VFQ_PM.FileReceivedCount) + ")"
                Else
                    arr(i) = txt + yn
                End If
                Exit For
            End If
        Next

        lnkAttachments.Text = Join(arr, ",")
    End Sub

    ''' <summary>
    ''' Same rewrite for the first part containing "REQ:", using the REQ viewer's file count.
    ''' </summary>
    Private Sub QuickViewRecordsChangedREQ(ByVal booHasAttach As Boolean)
        Dim yn As String = "N"
        If booHasAttach = True Then yn = "Y"

        Dim arr() As String = Split(lnkAttachments.Text, ",")
        For i As Integer = 0 To arr.Length - 1
            If arr(i).Contains("REQ:") Then
                ' "REQ:" is four characters, so adding 4 keeps it plus the one character after it.
                ' For example, " REQ: Y (2)" keeps " REQ: " and becomes " REQ: N" when no
                ' attachments remain.
                Dim txt As String = arr(i).Substring(0, InStr(arr(i), "REQ:") + 4)
                If booHasAttach Then
                    arr(i) = txt + yn + " (" + CStr(_VFQ_REQ.FileReceivedCount) + ")"
                Else
                    arr(i) = txt + yn
                End If
                Exit For
            End If
        Next

        lnkAttachments.Text = Join(arr, ",")
    End Sub

End Class
