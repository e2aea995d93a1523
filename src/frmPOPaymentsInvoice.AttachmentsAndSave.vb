' Lets the user open the attachments of the current purchase order, its requisition and its
' payments from a link on the payment invoice form, and decides when the save commands may be
' used. A link click either runs through the permission flags _ATTCHPO, _ATTCHRQ and _ATTCHPM to a
' choice prompt and one of three lazily created quick-view dialogs, or, when API attachments are
' on, builds a list of document parameters for a single attachments dialog. Each quick-view dialog
' raises RecordsChanged, which the three QuickViewRecordsChanged handlers turn into an updated Y/N
' flag and file count in the link's comma-separated text. CheckSaveEnabled validates the payment
' amount, the description and the batch, including X batches against the due date, and switches
' every save command together through EnableDisableSaveButtons.
#Region "Imports"

Imports TELTANORSystem.BankService
Imports TELTANORSystem.ModGlobal
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetShared.ClassEnums
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetShared.TELTANORForms
Imports TELTANORSystem.FiscalPeriodService
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ProjectService
Imports TELTANORSystem.QSSNETPurchaseOrders
Imports TELTANORSystem.QSSNETPurchaseOrders.POHeaders
Imports TELTANORSystem.TELTANORNetShared.TELTANORShared
Imports TELTANORSystem.TELTANORNetShared.TELTANORShared.ClosePeriodFunctions
Imports TELTANORSystem.TELTANORNetShared.TELTANORSharedDLL
Imports TELTANORSystem.TELTANORNetShared.Security
Imports TELTANORSystem.SSIDataService
Imports TELTANORSystem.WindowsService
Imports TELTANORSystem.GUI.Forms
Imports TELTANORSystem.GUI.Controls.QSSTDataGrid
Imports System.ComponentModel

#End Region

Partial Public Class frmPOPaymentsInvoice
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region "Private Variables"

    ''' <summary>
    ''' When true, lnkAttachments_LinkClicked proceeds even though the click did not come from the
    ''' left mouse button.
    ''' </summary>
    Private _lnkEnterPressed As Boolean 'used when tabbing

#End Region

#Region "Attachment Handling"

    ''' <summary>
    ''' Acts only on a left-button click or when _lnkEnterPressed is set, and any other button does
    ''' nothing. It reads the PO header from CurrPurchaseOrderRecord, so a record must be loaded.
    ''' Any exception ends in an error box rather than propagating.
    ''' </summary>
    Private Sub lnkAttachments_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkAttachments.LinkClicked

        Try

            If (e.Button And MouseButtons.Left) = MouseButtons.Left OrElse _lnkEnterPressed Then 'case 8843 check for key

                'Select which Documents to view
                If Not UserSecurityManager.USERSEC_ATCHNEW.UseAPIAttachments Then
                    '  Old way
                    Dim strPO As String = "&PO"
                    Dim strREQ As String = "&REQ"
                    Dim strPM As String = "P&M"

                    ' These labels go on a button for a document type the user may not view.
                    ' Choosing that button still reaches the matching handler, which exits at once
                    ' because its permission flag is false.
                    Dim strPOnotallowed As String = "PO not allowed"
                    Dim strREQnotallowed As String = "REQ not allowed"
                    Dim strPMnotallowed As String = "PM not allowed"

                    Dim btn As MessageBoxButtons = MessageBoxButtons.OK
                    Dim ico As MessageBoxIcon = MessageBoxIcon.Question
                    Dim mbdb As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1
                    Dim texty As String = ""
                    Dim textn As String = ""
                    Dim textc As String = ""
                    Dim strPrompt As String = "Which attachment type would you like to view?"

                    ' All eight combinations of the three flags are covered. With two or three
                    ' allowed, a three-button prompt is set up where Yes means PO, No means PM and
                    ' the extra button labelled textc means REQ. With exactly one allowed, the
                    ' prompt is skipped by GoTo, and with none a warning is shown.
                    If _ATTCHPO And _ATTCHRQ And _ATTCHPM Then
                        btn = MessageBoxButtons.YesNoCancel
                        mbdb = MessageBoxDefaultButton.Button1
                        texty = strPO
                        textc = strREQ
                        textn = strPM
                    ElseIf _ATTCHPO And _ATTCHRQ And Not _ATTCHPM Then
                        btn = MessageBoxButtons.YesNoCancel
                        mbdb = MessageBoxDefaultButton.Button1
                        texty = strPO
                        textc = strREQ
                        textn = strPMnotallowed
                    ElseIf _ATTCHPO And Not _ATTCHRQ And _ATTCHPM Then
                        btn = MessageBoxButtons.YesNoCancel
                        mbdb = MessageBoxDefaultButton.Button1
                        texty = strPO
                        textc = strREQnotallowed
                        textn = strPM
                    ElseIf _ATTCHPO And Not _ATTCHRQ And Not _ATTCHPM Then
                        GoTo HandlePO
                    ElseIf Not _ATTCHPO And _ATTCHRQ And _ATTCHPM Then
                        btn = MessageBoxButtons.YesNoCancel
                        ' PO is not allowed in this case, so the default moves off the Yes (PO)
                        ' button to Button2.
                        mbdb = MessageBoxDefaultButton.Button2
                        texty = strPOnotallowed
                        textc = strREQ
                        textn = strPM
                    ElseIf Not _ATTCHPO And _ATTCHRQ And Not _ATTCHPM Then
                        GoTo HandleREQ
                    ElseIf Not _ATTCHPO And Not _ATTCHRQ And _ATTCHPM Then
                        GoTo HandlePM
                    ElseIf Not _ATTCHPO And Not _ATTCHRQ And Not _ATTCHPM Then
                        btn = MessageBoxButtons.OK
                        ico = MessageBoxIcon.Exclamation
                        strPrompt = "You don't have viewing permission"
                        MessageBox.Show(strPrompt, "View Attachments", btn, ico, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                        Return
                    End If

                    ' The extra button is requested only when textc is non-empty, and the Select
                    ' below maps DialogResult.OK to REQ, matching the textc label.
                    Select Case MessageBox.Show(strPrompt, "View Attachments", btn, ico, mbdb, "OK", texty, textn, "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, (textc <> ""), textc, 3)
                        ' Yes has no body, so execution leaves the Select and falls into HandlePO.
                        ' The PO block must therefore stay directly after End Select.
                        Case DialogResult.Yes
                        Case DialogResult.No
                            'This is PM -
                            GoTo HandlePM
                        Case DialogResult.OK
                            GoTo HandleREQ
                        Case DialogResult.Cancel
                            Exit Sub
                        Case Else
                            Exit Sub
                    End Select


                    '1. Handle PO
HandlePO:

                    If Not _ATTCHPO Then Exit Sub
                    ' The viewer is created once and reused while it is alive. RemoveHandler
                    ' before AddHandler keeps QuickViewRecordsChangedPO from being subscribed
                    ' twice to the same instance.
                    If _VFQ_PO Is Nothing OrElse _VFQ_PO.IsDisposed Then
                        _VFQ_PO = New frmViewFilesQuick
                        RemoveHandler _VFQ_PO.RecordsChanged, AddressOf QuickViewRecordsChangedPO
                        AddHandler _VFQ_PO.RecordsChanged, AddressOf QuickViewRecordsChangedPO
                    End If
                    ' Attachment data is reloaded on every click, keyed by PO number, user
                    ' district and current fiscal year, so a reused viewer shows the current
                    ' record.
                    _VFQ_PO.GetAttachmentData(DocumentTypeAsValue(DocumentType.PurchaseOrder, False), CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo, UserDiNo, CurrFY)
                    _VFQ_PO.ShowDialog()
                    ' Without this exit, a PO view would fall straight through into the HandlePM
                    ' block that follows.
                    Exit Sub

HandlePM:

                    '1a. Handle PM if needed
                    If Not _ATTCHPM Then Exit Sub
                    If _VFQ_PM Is Nothing OrElse _VFQ_PM.IsDisposed Then
                        _VFQ_PM = New frmViewFilesQuick
                        RemoveHandler _VFQ_PM.RecordsChanged, AddressOf QuickViewRecordsChangedPM
                        AddHandler _VFQ_PM.RecordsChanged, AddressOf QuickViewRecordsChangedPM
                    End If
                    _VFQ_PM.GetAttachmentData(DocumentTypeAsValue(DocumentType.POPayments, False), CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo, UserDiNo, CurrFY)
                    _VFQ_PM.ShowDialog()
                    ' Stops fall-through into the REQ block below.
                    Exit Sub

                    '2. REQ
HandleREQ:

                    If Not _ATTCHRQ Then Exit Sub
                    ' A blank or all-zero requisition number counts as no requisition. For
                    ' example, PohxReqNo "000000" gives this notice and opens no viewer.
                    If CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxReqNo.Trim = "" OrElse CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxReqNo.Trim = "000000" Then
                        MessageBox.Show("This Purchase Order does not have a requistion number.", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                        Exit Sub
                    End If
                    If _VFQ_REQ Is Nothing OrElse _VFQ_REQ.IsDisposed Then
                        _VFQ_REQ = New frmViewFilesQuick
                        RemoveHandler _VFQ_REQ.RecordsChanged, AddressOf QuickViewRecordsChangedREQ
                        AddHandler _VFQ_REQ.RecordsChanged, AddressOf QuickViewRecordsChangedREQ
                    End If
                    ' Requisition attachments are keyed by PohxReqNo, not by the PO number used
                    ' for PO and PM.
                    _VFQ_REQ.GetAttachmentData(DocumentTypeAsValue(DocumentType.Requisition, False), CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxReqNo, UserDiNo, CurrFY)
                    _VFQ_REQ.ShowDialog()
                Else
                    'New way, viewing attachments via API
                    Dim docs As List(Of AttachmemtParms) = New List(Of AttachmemtParms)
                    Dim attachrights As List(Of AttachmemtParms) = New List(Of AttachmemtParms)
                    Dim parms As AttachmemtParms = New AttachmemtParms

                    ' Each allowed document type becomes one AttachmemtParms entry in docs. PO and
                    ' REQ are added only when their numbers are non-blank, while PM is added
                    ' whenever permitted and uses the PO number.
                    If _ATTCHPO AndAlso CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo.Trim <> "" Then
                        parms.DocType = "PO"
                        parms.DocRef = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo
                        docs.Add(parms)
                    End If

                    If _ATTCHRQ AndAlso CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxReqNo.Trim <> "" Then
                        ' A fresh object is needed for each entry because the list holds
                        ' references. Reusing parms would make earlier entries change along with
                        ' it.
                        parms = New AttachmemtParms
                        parms.DocType = "REQ"
                        parms.DocRef = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxReqNo
                        docs.Add(parms)
                    End If

                    If _ATTCHPM Then

                        parms = New AttachmemtParms
                        parms.DocType = "PM"
                        parms.DocRef = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo
                        docs.Add(parms)

                        'Attachment rights work
                        If AttachmentsManager.GetAttachmentAccessForModule("PM").IsReadOnly = False Then

                            ' Padding to 72 keeps the fixed character positions of the security
                            ' string available even when the returned value is shorter.
                            Dim USERSEC_ATCHFS As String = ProcessRequestForUSERSEC("ATTCHFS", 1, 70).PadRight(72, CChar(" "))
                            Dim USERSEC_ATTFSPH As String = ProcessRequestForUSERSEC("ATTFSPM", 1, 70).PadRight(72, CChar(" "))

                            'Fill in source (attach rec) variables
                            parms = New AttachmemtParms
                            parms.DocType = "PM"
                            parms.DocRef = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo

                            'Base DocSize
                            If Mid(USERSEC_ATTFSPH, 1, 6).Trim <> "" Then
                                parms.DocSize = CType(Mid(USERSEC_ATTFSPH, 1, 6).Trim, Integer)
                            ElseIf IsNumeric(Mid(USERSEC_ATCHFS, 1, 6).Trim) Then
                                parms.DocSize = CType(Mid(USERSEC_ATCHFS, 1, 6).Trim, Integer)
                            End If

                            attachrights.Add(parms)

                        End If

                    End If

                    'Show attachments
                    Dim Ability As String = TELTANORClass.ProcessRequestForUSERSEC("ATCHSU", 1, 70).PadRight(72, CChar(" "))
                    Cursor.Current = Cursors.WaitCursor
                    Dim cf As New TELTANORSystem.frmAttachments(UserName, Convert.ToInt32(UserDiNo), CurrentDistRecord.Name, Convert.ToInt32(UserYear), docs,
                                                 "APY",
                                                 ((Mid(Ability, 1, 1) = "Y")), True, attachrights)
                    cf.ShowDialog()
                    ' A form shown with ShowDialog is hidden, not disposed, when it closes, so it
                    ' is disposed explicitly here.
                    cf.Dispose()

                End If

            End If
        Catch ex As Exception
            ' Any exception from either path is reported here and not rethrown.
            MessageBox.Show(ex.Message, "View Attachments", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
        End Try
    End Sub

    ''' <summary>
    ''' Handles RecordsChanged from the PO viewer. It rewrites only the first comma-separated
    ''' segment of the link text that contains "PO:", and leaves the other segments as they are. If
    ''' no segment matches, the text is rejoined unchanged.
    ''' </summary>
    Private Sub QuickViewRecordsChangedPO(ByVal booHasAttach As Boolean)

        Dim yn As String = "N"
        If booHasAttach = True Then yn = "Y"


        Dim parts() As String = Split(lnkAttachments.Text, ",")
        For i As Integer = 0 To parts.Length - 1
            If parts(i).Contains("PO:") Then
                ' InStr is 1-based, so InStr + 3 used as a 0-based length keeps "PO:" plus the one
                ' character after it. For example, " PO: N" gives InStr 2 and length 5, so the
                ' prefix is " PO: ", and with two files the segment becomes " PO: Y (2)".
                Dim pre As String = parts(i).Substring(0, InStr(parts(i), "PO:") + 3)
                If booHasAttach = True Then
                    ' The count is read from _VFQ_PO, the viewer whose RecordsChanged this handler
                    ' is subscribed to in HandlePO.
                    parts(i) = pre & yn & " (" & CStr(_VFQ_PO.FileReceivedCount) & ")"
                Else
                    parts(i) = pre & yn
                End If
                Exit For
            End If
        Next

        lnkAttachments.Text = Join(parts, ",")

    End Sub

    ''' <summary>
    ''' Same rewrite as QuickViewRecordsChangedPO, applied to the "PM:" segment with the count taken
    ''' from _VFQ_PM.
    ''' </summary>
    Private Sub QuickViewRecordsChangedPM(ByVal booHasAttach As Boolean)

        Dim yn As String = "N"
        If booHasAttach = True Then yn = "Y"


        Dim parts() As String = Split(lnkAttachments.Text, ",")
        For i As Integer = 0 To parts.Length - 1
            If parts(i).Contains("PM:") Then
                Dim pre As String = parts(i).Substring(0, InStr(parts(i), "PM:") + 3)
                If booHasAttach = True Then
                    parts(i) = pre & yn & " (" & CStr(_VFQ_PM.FileReceivedCount) & ")"
                Else
                    parts(i) = pre & yn
                End If
                Exit For
            End If
        Next

        lnkAttachments.Text = Join(parts, ",")

    End Sub

    ''' <summary>
    ''' Same rewrite for the "REQ:" segment. The offset is +4 because this marker is four characters
    ''' long, so it still keeps one character after the colon.
    ''' </summary>
    Private Sub QuickViewRecordsChangedREQ(ByVal booHasAttach As Boolean)

        Dim yn As String = "N"
        If booHasAttach = True Then yn = "Y"


        Dim parts() As String = Split(lnkAttachments.Text, ",")
        For i As Integer = 0 To parts.Length - 1
            If parts(i).Contains("REQ:") Then
                Dim pre As String = parts(i).Substring(0, InStr(parts(i), "REQ:") + 4)
                If booHasAttach = True Then
                    parts(i) = pre & yn & " (" & CStr(_VFQ_REQ.FileReceivedCount) & ")"
                Else
                    parts(i) = pre & yn
                End If
                Exit For
            End If
        Next

        lnkAttachments.Text = Join(parts, ",")

    End Sub

#End Region


    ''' <summary>
    ''' Enables the save commands only when every check passes. Each failing check disables them all
    ''' and returns at once.
    ''' </summary>
    Private Sub CheckSaveEnabled()

        ' OrElse stops before CDec when the text is blank, a lone "." or other non-numeric text.
        If Trim(qtbPayment.Text) = "" OrElse Trim(qtbPayment.Text) = "." OrElse Not IsNumeric(qtbPayment.Text) OrElse CDec(qtbPayment.Text) = 0 Then
            EnableDisableSaveButtons(False)
            Exit Sub
        End If
        If Trim(qtbDescription.Text) = "" Then
            EnableDisableSaveButtons(False)
            Exit Sub
        End If

        Dim SelectedBatch As GlobalServerCalls.BatchMetaData
        ' The batch comes from the selected item's Tag, so a typed number that is not selected
        ' gives Nothing here.
        SelectedBatch = TryCast(GetSelectedListItemTag(qcbBatchNumber), GlobalServerCalls.BatchMetaData)
        If SelectedBatch Is Nothing AndAlso IsNumeric(qcbBatchNumber.Text) Then
            ' try forcing a validate to see if data is there
            qcbBatchNumber_Validating(Nothing, New CancelEventArgs)
            SelectedBatch = TryCast(GetSelectedListItemTag(qcbBatchNumber), GlobalServerCalls.BatchMetaData)
        End If
        Dim SelectedBatchNumber As String = ""
        If SelectedBatch IsNot Nothing Then
            SelectedBatchNumber = SelectedBatch.BatchNumber
        End If

        ' This check also guarantees that SelectedBatch is not Nothing before BatchType is read
        ' below.
        If SelectedBatchNumber.Trim.Length = 0 Then
            EnableDisableSaveButtons(False)
            Exit Sub
        End If

        'check for X batch
        Try
            ' X batches also need the due date accepted by IsXBatchAndDueDateIsOk. A False result
            ' or any exception during the check disables saving rather than leaving the buttons as
            ' they were.
            If SelectedBatch.BatchType = "X" Then
                Dim ErrMsg As String = ""
                If IsXBatchAndDueDateIsOk(qcbBatchNumber, qdpPaymentDue.DateOnScreen, ErrMsg) = False Then
                    EnableDisableSaveButtons(False)
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            EnableDisableSaveButtons(False)
            Exit Sub
        End Try

        ' everything should be Okay at this point so turn on the save buttons
        EnableDisableSaveButtons(True)

    End Sub

    ''' <summary>
    ''' Keeps all six save commands (the toolbar buttons and menu items for return, stay and next)
    ''' in the same state.
    ''' </summary>
    Private Sub EnableDisableSaveButtons(ByVal enable As Boolean)
        tsbSaveandReturn.Enabled = enable
        tsbSaveandStay.Enabled = enable
        SaveAndReturnMenuItem.Enabled = enable
        SaveAndStayMenuItem.Enabled = enable

        tsbSaveAndNext.Enabled = enable
        tsmSaveAndNext.Enabled = enable
    End Sub

    ''' <summary>
    ''' Fires on both checking and unchecking, so any toggle marks the form as changed.
    ''' </summary>
    Private Sub QchkSeparateCheck_CheckedChanged(sender As Object, e As EventArgs) Handles qchkSeparateCheck.CheckedChanged
        ' we make the form dirty when the separate check checkbox is checked/unchecked
        SetDirtyFlag()
    End Sub

    ''' <summary>
    ''' Nested delegate types of the form: one takes no arguments, and the other carries a Boolean
    ''' override status.
    ''' </summary>
    Public Delegate Sub NotesWereViewedEventHandler()
    Public Delegate Sub OverrideModeChangedEventHandler(ByVal OverrideStatus As Boolean)

End Class
