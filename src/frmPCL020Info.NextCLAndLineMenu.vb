' Drives the CL lookup box on the toolbar, the grid's context menu, line editing and the
' attachments launcher for the payables payment form. A number typed into tstNextCL is filtered by
' KeyPress, and Enter triggers the Get button once any unsaved changes are confirmed.
' NextCLGet_Click normalizes the number, forces view mode and calls GetNextCL. GetNextCL fetches
' the payables detail and then its payment records, and stores them in the form's current-record
' fields before redisplaying. Context-menu items are enabled from USERSEC_PCL020 and writability
' flags and mostly forward to toolbar buttons, while Change Line opens the maintenance screen for
' the row's tagged record.
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ModGlobal
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.WCFServices.Wrappers
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.frmAttachments
Imports TELTANORTypes.SecuritySentinel
Imports TELTANORSystem
Imports CybeLia.UserSecurityManager

Partial Public Class frmPCL020Info
    Inherits System.Windows.Forms.Form
    Implements IDataForm

    '#### Change Line Form ##########################

    ''' <summary>
    ''' Sets default width of the datagridview column
    ''' </summary>
    ''' <param name="colname">Column name</param>
    ''' <returns>Width (in pixels) of the column</returns>
    ''' <remarks>Column name is either a property name (most common) or a 
    ''' datagridview column name (if one explicitly assigned)</remarks>
    Private Function DefaultColumnWidth(colname As String) As Integer
        ' Names that match no case, including misspelled ones, fall through to 100. For example
        ' "colPaid" gives 65 and "colAnything" gives 100.
        Select Case colname
            Case "colStatus" : Return 40
            Case "colDate" : Return 70
            Case "colInvoiceDesc" : Return 100
            Case "colPayment" : Return 100
            Case "colLiq" : Return 100
            Case "colBalance" : Return 100
            Case "colPaid" : Return 65
            Case "colWar" : Return 63
            Case "colBatch" : Return 43
            Case "colHold" : Return 35
            Case "colVendorAddressNo" : Return 47
            Case "colUt" : Return 30
            Case "coluamount" : Return 100
            Case "colutrate" : Return 50
            Case "colupctchar" : Return 100
            Case "col1099" : Return 36
            Case "colDiscountFlag" : Return 30
            Case "colDiscountPCT" : Return 53
            Case "colDiscountAmount" : Return 100
            Case "colNet" : Return 100
            Case "colWrStatus" : Return 100
            Case "colReconObject" : Return 72
            Case Else : Return 100
        End Select
    End Function

    ''' <summary>
    ''' Process Form KeyDown
    ''' </summary>
    Private Sub form_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Form keystrokes go to the shared HandleFormKeyDown routine, which may set
        ' SuppressKeyPress.
        HandleFormKeyDown(sender, e)
        If e.SuppressKeyPress Then Return
    End Sub

    ''' <summary>
    ''' Process context click
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' Each item needs its security permission plus both application and node writability.
        ' Delete additionally requires a current row that is the last row: with 5 rows, index 4
        ' enables it and index 3 does not.
        mnuAddLine.Enabled = USERSEC_PCL020.AddAllowed AndAlso USERSEC_PCL020.AllowAccess AndAlso ApplicationWritable AndAlso NodeWritable
        mnuChangeLine.Enabled = USERSEC_PCL020.ChangeAllowed AndAlso USERSEC_PCL020.AllowAccess AndAlso ApplicationWritable AndAlso NodeWritable
        mnuDeleteLine.Enabled = USERSEC_PCL020.DeleteAllowed AndAlso USERSEC_PCL020.AllowAccess AndAlso
            ApplicationWritable AndAlso
            NodeWritable AndAlso
                (qgPV.Rows.Count > 0) AndAlso
                qgPV.CurrentRow IsNot Nothing AndAlso
                qgPV.CurrentRow.Index = (qgPV.Rows.Count - 1)
    End Sub

    Private Sub NextCLGet_Click(sender As Object, e As EventArgs) Handles tsbNextCLGet.Click, tsmNextCLGet.Click
        Dim EMNumber As String = tstNextCL.Text
        If IsNumeric(EMNumber) Then
            ' The value returned for length 6 with '0' as fill is written back and selected, so
            ' the box shows exactly the number being looked up.
            EMNumber = TELTANORNetBase.CoreRoutines.GetFixedLengthString(EMNumber, 6, "0"c, False)
            tstNextCL.Text = EMNumber
            tstNextCL.SelectAll()
            Try
                Mode = TELTANOREnumerations.DATA_FORM_MODE.VIEW_MODE
                ' Setting Mode may not leave the form in view mode, so the load stops here rather
                ' than replacing records while another mode is still active.
                If _mode <> TELTANOREnumerations.DATA_FORM_MODE.VIEW_MODE Then Return
                GetNextCL(EMNumber)
                DisplayData()
                ' View mode is reasserted after the data is redisplayed.
                Mode = TELTANOREnumerations.DATA_FORM_MODE.VIEW_MODE

                '#################################################
                ' May 11, 2011
                ' If the Change Line Form is active then make it the current record
                '#################################################
                If _ChangeFormShowing = True Then
                    ' When the change-line form is already open, it takes this form's mode and the
                    ' maintenance screen is shown again for the newly loaded claim.
                    _frmChangePCL020.Mode = Me._mode ' view mode 0f CL information
                    Dim dr As Integer = 0
                    If (qgPV.CurrentRow IsNot Nothing) Then dr = qgPV.CurrentRow.Index
                    ShowEMPaymentMaintenanceScreen()
                End If

            Catch ex As Exception
                ' On failure the status bar is cleared before the error text is shown, so no
                ' "Getting ..." message is left behind.
                _mainForm.DisplayStatus("", "", False, False)
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Get Next CL")

            End Try
        End If
    End Sub

    Private Sub tslNextCL_Click(sender As Object, e As EventArgs) Handles tslNextCL.Click
        ' Focusing the box raises its Enter handler, which clears the placeholder.
        tstNextCL.Focus()
    End Sub

    Private Sub tstNextCL_Enter(sender As Object, e As EventArgs) Handles tstNextCL.Enter
        With tstNextCL
            ' Non-numeric text, such as the "<Enter CL#>" placeholder set on Leave, is cleared so
            ' typing starts fresh. A numeric value is selected so it can be overwritten.
            If Not IsNumeric(.Text) Then
                .Text = ""
            Else
                .SelectAll()
            End If
        End With
    End Sub

    Private Sub tstNextCL_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tstNextCL.KeyPress
        ' Characters that are not numbers are swallowed unless they are Tab, Enter or Backspace.
        ' Char.IsNumber also lets through other Unicode numeric characters, which the later
        ' IsNumeric checks then reject.
        If Not Char.IsNumber(e.KeyChar) Then
            If e.KeyChar <> vbTab AndAlso
                    e.KeyChar <> vbCr AndAlso
                    e.KeyChar <> vbBack Then
                e.Handled = True
            End If
            ' Enter only triggers the lookup when the box holds a number. If the form has unsaved
            ' changes, the user must first confirm closing, otherwise nothing happens.
            If e.KeyChar = vbCr AndAlso IsNumeric(tstNextCL.Text) Then
                ' kick the Get NextCL button
                If (Not IsDirty OrElse (IsDirty AndAlso ConfirmClose("Payables Payments (CL)"))) Then
                    tsbNextCLGet.PerformClick()
                End If
            End If
        End If
    End Sub

    Private Sub tstNextCL_Leave(sender As Object, e As EventArgs) Handles tstNextCL.Leave
        With tstNextCL
            ' The placeholder is restored whenever the box is left holding a non-numeric value.
            If Not IsNumeric(.Text) Then .Text = "<Enter CL#>"
        End With
    End Sub

    Private Sub tstNextCL_TextChanged(sender As Object, e As EventArgs) Handles tstNextCL.TextChanged
        ' The Get buttons' state is recomputed on every text change, including the placeholder
        ' being set or cleared.
        EnableNextCLButtons()
    End Sub

    Private Sub GetNextCL(Optional EPNumber As String = "")
        Dim Parms As PCL010Manager.GetPayablesDetailParms
        Dim Rtn As PCL010Manager.PayablesDetail
        ' The default empty argument is not numeric, so calling with no argument uses the trimmed
        ' text box value instead.
        If Not IsNumeric(EPNumber) Then EPNumber = tstNextCL.Text.Trim()
        If IsNumeric(EPNumber) Then
            _mainForm.DisplayStatus("Getting EP Detail ...", "", False, False) ' Aug 15, 2013
            Parms = New PCL010Manager.GetPayablesDetailParms(TELTANORClass.UserDiNo, LastFY, EPNumber)
            Rtn = PCL010Manager.GetPayablesDetail(_MySocketProxy, Parms)
            ' With no detail record, the current claim and grid stay as they were and only the
            ' status and message change.
            If Rtn Is Nothing Then
                _mainForm.DisplayStatus("EP Detail record could not be obtained", "", False, False) ' Aug 15, 2013
                MsgBox("EP Detail record could not be obtained", MsgBoxStyle.Exclamation, "Get Next CL")
                Return
            End If

            ' Aug 18, 2014
            ' Here now the invoices must be processed
            _mainForm.DisplayStatus("Getting EM records ...", "", False, False) ' Aug 15, 2013

            ' Payment records are requested by the detail record's own number and LastFY, not by
            ' the typed string.
            Dim invsparms As New PCL020Manager.GetEMPaymentsParms(Rtn.Value.No, LastFY)
            Dim rinvs As PCL020Manager.EMPaymentRecords = PCL020Manager.GetEMPaymentRecords(_MySocketProxy, invsparms)

            _mainForm.DisplayStatus("Loading EP Payment ...", "", False, False) ' Aug 15, 2013
            ' Both records are stored before DisplayData so the grid shows the newly loaded claim,
            ' and the previous claim's current line is let go, as on a freshly opened form.
            CurrPayablesRecord = Rtn
            CurrEMPaymentRecords = rinvs
            CurrEMPaymentRecord = Nothing
            CurrTransactionLineIdx = 0

            ' The vendor shown follows the loaded detail record.
            VendorNumber = Rtn.Value.VeNo
            DisplayData()

        End If
    End Sub

    ''' <summary>
    ''' Allow editing of this line
    ''' </summary>
    Private Sub mnuChangeLine_Click(sender As Object, e As EventArgs) Handles mnuChangeLine.Click
        Dim dvr As DataGridViewRow = qgPV.CurrentRow
        ' Index -1 is rejected as well as a missing row, so EditLine only receives a real grid
        ' row.
        If dvr Is Nothing OrElse dvr.Index = -1 Then Return
        ' Edit mode is entered before the line is opened, so the maintenance screen starts
        ' editable.
        If Mode <> TELTANOREnumerations.DATA_FORM_MODE.EDIT_MODE Then Mode = TELTANOREnumerations.DATA_FORM_MODE.EDIT_MODE
        EditLine(dvr.Index)
    End Sub

    Private Sub mnuAddLine_Click(sender As Object, e As EventArgs) Handles mnuAddLine.Click
        ' Menu items forward to the matching toolbar buttons, so each action has a single handler
        ' and enablement path.
        tsbAdd.PerformClick()
    End Sub

    Private Sub mnuInspect_Click(sender As Object, e As EventArgs) Handles mnuInspect.Click
        tsbInspect.PerformClick()
    End Sub

    Private Sub mnuDeleteLine_Click(sender As Object, e As EventArgs) Handles mnuDeleteLine.Click
        tsbDelete.PerformClick()
    End Sub

    Private Sub mnuGridOutput_Click(sender As Object, e As EventArgs) Handles mnuGridOutput.Click
        tsbGridOutput.PerformClick()
    End Sub

    ''' <summary>
    ''' Start the edit process
    ''' </summary>
    ''' <param name="rowIndex">Datagridview row index to be edited</param>
    Private Sub EditLine(rowIndex As Integer)
        Try
            Dim tb As PCL020Manager.EMPaymentRecord = Nothing
            Try
                ' DirectCast throws if the Tag holds another type, and that exception is
                ' swallowed, leaving tb as Nothing. Rows without a payment record are therefore
                ' silently ignored.
                tb = DirectCast(qgPV.Rows(rowIndex).Tag, PCL020Manager.EMPaymentRecord)
            Catch ex As Exception

            End Try
            If tb Is Nothing Then
                ' The row's tag is not a PCL020Manager.EMPaymentRecord object ... 
                Return
            End If
            ' The current record and row index are set before the maintenance screen opens,
            ' pointing at the chosen line. GetNextCL resets them to Nothing and 0 when a new claim
            ' loads.
            CurrEMPaymentRecord = tb
            CurrTransactionLineIdx = rowIndex
            ShowEMPaymentMaintenanceScreen()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Searches the user's payment actions in order and returns the first matching name. It returns
    ''' an empty string when no code matches or the lookup throws.
    ''' </summary>
    Private Function GetPaymentActionName(code As String) As String
        Dim rtn As String = ""
        Try
            Dim pas = USERSEC_PCL020.PaymentActions
            For Each pa As UserSecurityManager.PaymentAction In pas
                If pa.ActionCode = code Then
                    rtn = pa.ActionName
                    Exit For
                End If
            Next
        Catch ex As Exception

        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' Adds the grid to the Screen Registry
    ''' </summary>
    Private Sub qgPV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgPV.Enter
        ' Grid focus changes are forwarded to the shared grid enter and leave handlers.
        Call TELTANORGridEnter(sender, e)
    End Sub

    Private Sub qgPV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgPV.Leave
        Call TELTANORGridLeave(sender, e)
    End Sub

    ''' <summary>
    ''' Set dropdown item text/width so that 
    ''' all the items are visible.
    ''' </summary>
    Private Sub SetDroppedWidthQAC(qdd As TELTANORComboBox)
        ' Measures the associated label's text in the control's font, not the dropdown items. The
        ' control only ever grows. For example, text measuring 130.4 px on a 120 px control gives
        ' 150.4 > 120, so width and minimum width become Ceiling(150.4) = 151, with minimum height
        ' 25. Any error leaves the size unchanged.
        Try
            If qdd.IsDisposed Then Return

            Dim border As Integer = 20 ' scroll bar w/ borders
            Dim sz As SizeF
            With qdd
                Using g As Graphics = .CreateGraphics()
                    sz = g.MeasureString(New String((.AssociateLabel.Text).ToCharArray()), .Font)
                End Using
                If (sz.Width + border > .Width) Then
                    .MinimumSize = New Size(CInt(Math.Ceiling(sz.Width + border)), 25)
                    .Width = CInt(Math.Ceiling(sz.Width + border))
                End If
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Launches Windows-based attachment management tool
    ''' </summary>
    ''' <param name="sender">Control that raised this event</param>
    ''' <param name="e">Standard arguments object</param>
    Private Sub tsbAttachments_Click(sender As Object, e As EventArgs) Handles tsmAttachments.Click, tsbAttachments.Click
        Dim pno As String = String.Empty
        Try
            ' A blank Payables # stops here with a status message, because attachments are keyed
            ' by it.
            pno = qtbPayablesNumber.Text
        Catch ex As Exception

        End Try
        If String.IsNullOrWhiteSpace(pno) Then
            DisplayStatus("The Payables # could not be resolved.")
            Return
        End If

        ' These values will default to the USER's DINO & YEAR.
        ' If able to store/retrieve the data for an em number,
        ' this app will use the vendor's DINO & YEAR
        Dim userdino As String = TELTANORNetBase.TELTANORClass.UserDiNo
        Dim useryear As String = TELTANORNetBase.TELTANORClass.UserYear
        Try
            ' The loaded claim's district and year replace the user's defaults. If no record is
            ' loaded, the exception is swallowed and the user's values stay.
            userdino = CurrPayablesRecord.Value.DiNo
            useryear = CurrPayablesRecord.Value.YrNo
        Catch ex As Exception

        End Try

        ' When the API attachment flag is off, the standalone tool is launched and the dialog
        ' below is not used.
        If Not USERSEC_ATCHNEW.UseAPIAttachments Then
            AttachmentsManager.LaunchAttachmentTool(
                                                        MarshallerObjects.AttachmentDocType.CL,
                                                        userdino,
                                                        useryear,
                                                        pno)
            Return
        End If

        ' l lists the documents to show, and at lists those the user may add to, together with a
        ' size limit.
        Dim l As New List(Of AttachmemtParms)
        Dim at As New List(Of AttachmemtParms)

        Dim ap As New AttachmemtParms
        ap = New AttachmemtParms
        ap.DocType = "CL"
        ap.DocRef = pno
        l.Add(ap)

        ' The upload entry is only built when attachments are writable.
        If Not attachmentinfo.IsReadOnly Then
            ' Both settings strings are padded to 72 characters so that Mid(…, 1, 6) always has
            ' six characters to read.
            Dim sa As String = TELTANORNetBase.TELTANORClass.ProcessRequestForUSERSEC("ATTCHFS",
                                                             1, 70).PadRight(72, " "c)
            Dim sg As String = TELTANORNetBase.TELTANORClass.ProcessRequestForUSERSEC("ATTFSCL", 1, 70).PadRight(72, " "c)

            ap = New AttachmemtParms
            ap.DocType = "CL"
            ap.DocRef = pno
            ' The CL-specific limit wins when its first six characters are not blank, otherwise
            ' the general one is used if numeric. For example, "   500" trims to 500.
            If Mid(sg, 1, 6).Trim() <> "" Then
                ap.DocSize = CInt(Mid(sg, 1, 6).Trim())
            ElseIf IsNumeric(Mid(sa, 1, 6).Trim()) Then
                ap.DocSize = CInt(Mid(sa, 1, 6).Trim())
            End If
            at.Add(ap)
        End If

        ' A "Y" in the first character of the ATCHSU setting turns on the corresponding flag
        ' passed to the dialog.
        Dim sb As String = TELTANORNetBase.TELTANORClass.ProcessRequestForUSERSEC(
                                         "ATCHSU", 1, 70).PadRight(72, " "c)

        ' The wait cursor covers the dialog's construction. The dialog then runs modally and is
        ' disposed once it closes.
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New TELTANORSystem.frmAttachments(TELTANORNetBase.TELTANORClass.UserName,
                            Convert.ToInt32(userdino),
                            CurrentDistRecord.Name,
                            Convert.ToInt32(useryear),
                            l, "APY", (Mid(sb, 1, 1) = "Y"), True, at)
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Delegate Sub UpdateAcctClassClipText(clipText As String)
    Private Delegate Sub UpdateVendorTextDelegate(VendorNumber As String)

End Class
