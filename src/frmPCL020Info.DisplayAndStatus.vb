' Fills and refreshes a payables information form. DisplayPayablesRecord copies the current
' payables (EP) record's header fields into the form's controls and looks up its account.
' DisplayEMRecords rebuilds the payment grid from the current EM payment records, working out a
' running balance and the discount and net amounts for each row. Both begin by disabling the save
' buttons, which are turned back on when a payment record carries a change flag or, in add mode,
' when an added line exists. Status-strip setup wires click and right-click handlers on the
' message panel so its message can be shown, copied or cleared. The other helpers pad numeric text
' fields, prompt for the override password and implement the IDataForm members.
#Region "Imports statements"

Imports System.ComponentModel
Imports System.Text
Imports QSSDBExt_NET
Imports QSSNETAPPayables
Imports TELTANORSystem.Constants
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.Controls
Imports TELTANORSystem.Databases
Imports TELTANORSystem.GUI
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.RestClientsCode

#End Region

Partial Public Class frmPCL020Info
    Inherits System.Windows.Forms.Form
    Implements IDataForm
#Region "Private variables declarations"


#End Region

#Region "Private (utility) methods"

    ''' <summary>
    ''' Display the EM Records in the grid
    ''' </summary>
    Friend Sub DisplayEMRecords(Optional rowToSelect As Int32 = -1)
        Dim CurrRow As Int32
        Dim bAddedLine As Boolean = Nothing
        Dim bChangedLine As Boolean = Nothing
        Dim CurrentRunningBalance As Double
        Dim PaymentTag As String = ""
        Dim iCol As Int32

        ' The status text, the grid rows and the save buttons are reset first, so a missing EP
        ' record leaves an empty grid with saving disabled.
        With qgPV
            DisplayStatus("")
            .ClearGrid()
            EnableDisableSaveButtons(False)

            If CurrPayablesRecord Is Nothing Then
                MsgBox("EP record not available!", vbCritical + vbOKOnly, "EP record missing")
                Exit Sub
            End If

            ' The running balance starts at the EP record's established amount. CurrBalance gets
            ' the same value, so it is still set when there are no payment records.
            Dim PayablesRecAmount = CurrPayablesRecord.Value.Amount
            CurrBalance = PayablesRecAmount
            CurrentRunningBalance = PayablesRecAmount

            ' With no payment records the grid stays empty, and the mode-specific status message
            ' below is skipped.
            If CurrEMPaymentRecords IsNot Nothing AndAlso CurrEMPaymentRecords.EMPayments IsNot Nothing Then
                Try
                    Dim SingleRecord As GLDSYS.EP_PAYMENT
                    For Each CurrPayRec As PCL020Manager.EMPaymentRecord In CurrEMPaymentRecords.EMPayments
                        SingleRecord = CurrPayRec.Value
                        PaymentTag = ""
                        iCol = 1
                        ' Only a String tag of "A" or "C" sets the added or changed flag. These
                        ' flags are never reset inside the loop, so one tagged row anywhere is
                        ' enough to trigger the mode message after the loop.
                        If SingleRecord.Tag IsNot Nothing Then
                            PaymentTag = TryCast(SingleRecord.Tag, String)
                            If PaymentTag IsNot Nothing Then
                                If PaymentTag = "A" Then
                                    bAddedLine = True
                                ElseIf PaymentTag = "C" Then
                                    bChangedLine = True
                                End If
                            End If
                        End If
                        '    - Add a row
                        .AddRow()
                        ' Any non-empty string tag shades the row with the warning color. A
                        ' non-String tag leaves PaymentTag as Nothing, which VB compares as equal
                        ' to an empty string, so that row is not shaded.
                        If PaymentTag <> "" Then
                            ChangeAGridRowsBackColor(qgPV, qgPV.RowCount - 1, _StatusMessageWarningColor)
                        End If
                        ' The row just added is always the last row of the grid.
                        CurrRow = .RowCount - 1
                        .SetCellValue(colStatus.Index, CurrRow, CurrPayRec.Value.Status)
                        If Not isZeroDate(CurrPayRec.Value.InvDate) Then
                            .SetCellValue(colDate.Index, CurrRow, FormatTELTANORDateString(CurrPayRec.Value.InvDate))
                        End If
                        .SetCellValue(colInvoiceDesc.Index, CurrRow, CurrPayRec.Value.InvNo)
                        ' Money is shown as a dollar sign plus two decimals. For example, 12.5
                        ' becomes "$12.50" and 0 becomes "$0.00".
                        Dim LiqString As String = "$" & Format(CurrPayRec.Value.Liq, "#0.00")
                        .SetCellValue(colLiq.Index, CurrRow, LiqString)
                        ' An amount equal to Double.MinValue is shown as $0.00 instead of being
                        ' formatted as a huge negative number.
                        If CurrPayRec.Value.Amount = Double.MinValue Then
                            LiqString = "$0.00"
                        Else
                            LiqString = "$" & Format(CurrPayRec.Value.Amount, "#0.00")
                        End If
                        .SetCellValue(colPayment.Index, CurrRow, LiqString)

                        ' The balance falls by each row's Liq value, not its payment amount, in
                        ' record order. For example, an established amount of 1000.00 with Liq
                        ' values of 250.00 and 100.00 shows balances of $750.00 and then $650.00.
                        CurrentRunningBalance -= CurrPayRec.Value.Liq
                        LiqString = "$" & Format(CurrentRunningBalance, "#0.00")
                        .SetCellValue(colBalance.Index, CurrRow, LiqString)

                        If Not isZeroDate(CurrPayRec.Value.DatePaid) Then
                            .SetCellValue(colPaid.Index, CurrRow, FormatTELTANORDateString(CurrPayRec.Value.DatePaid))
                        End If
                        .SetCellValue(colWar.Index, CurrRow, CurrPayRec.Value.WrNo)
                        .SetCellValue(colBatch.Index, CurrRow, GetFixedLengthString(CurrPayRec.Value.Batch, 4, "0"c, False))
                        .SetCellValue(colHold.Index, CurrRow, CurrPayRec.HoldFlag)
                        .SetCellValue(colVendorAddressNo.Index, CurrRow, CurrPayRec.Value.VeAddrNo)
                        .SetCellValue(colUt.Index, CurrRow, CurrPayRec.Value.Flag)
                        ' The utility amount and rate cells are filled only when Flag is a
                        ' non-empty string found inside "Y12". Contains is a substring test, so
                        ' "Y", "1", "2" and "12" all qualify, while any other flag leaves both
                        ' cells empty.
                        If Not CurrPayRec.Value.Flag Is Nothing Then
                            If CurrPayRec.Value.Flag <> "" AndAlso "Y12".Contains(CurrPayRec.Value.Flag) Then
                                LiqString = "$" & Format(CurrPayRec.Value.UAmount, "#0.00")
                                .SetCellValue(coluamount.Index, CurrRow, LiqString)
                                .SetCellValue(colutrate.Index, CurrRow, CurrPayRec.Value.UTrate)
                            End If
                        End If
                        ' The 1099 value comes from the vendor record, so it is the same on every
                        ' row. It is left blank when no vendor record is loaded.
                        If CurrVendorRecord IsNot Nothing Then .SetCellValue(col1099.Index, CurrRow, CurrVendorRecord.Value.Ve1099Preset)

                        .SetCellValue(colDiscountFlag.Index, CurrRow, CurrPayRec.Value.DiscountFlag)
                        .SetCellValue(colDiscountPCT.Index, CurrRow, CurrPayRec.Value.DiscountPct.ToString)
                        Dim dblTempValue As Double = 0
                        ' The discount applies only when DiscountFlag is "Y". For example, an
                        ' amount of 200.00 at 2 percent shows a discount of $4.00 and a net of
                        ' $196.00. Any other flag shows a $0.00 discount and a net equal to the
                        ' amount.
                        If CurrPayRec.Value.DiscountFlag = "Y" Then
                            dblTempValue = CurrPayRec.Value.Amount * CurrPayRec.Value.DiscountPct / 100
                        End If
                        LiqString = "$" & Format(dblTempValue, "#0.00")
                        .SetCellValue(colDiscountAmount.Index, CurrRow, LiqString)
                        LiqString = "$" & Format(CurrPayRec.Value.Amount - dblTempValue, "#0.00")
                        .SetCellValue(colNet.Index, CurrRow, LiqString)
                        .SetCellValue(colWrStatus.Index, CurrRow, Trim(CurrPayRec.WarrantStatusMessage))
                        .SetCellValue(colReconObject.Index, CurrRow, Trim(CurrPayRec.Value.ReconObject))


                        ' One record with ChangeFlag set is enough to enable saving, and nothing
                        ' later in the loop disables it again.
                        If CurrPayRec.ChangeFlag Then
                            EnableDisableSaveButtons(CurrPayRec.ChangeFlag)
                        End If
                        ' The row's Tag keeps the payment record object the row was built from,
                        ' tying the grid row to its record.
                        .Rows(CurrRow).Tag = CurrPayRec
                    Next CurrPayRec
                Catch ex As Exception

                End Try

                ' CurrBalance ends as the balance after the last row that was displayed.
                CurrBalance = CurrentRunningBalance
                ' In add mode, an added line turns saving on unless the change form is showing. In
                ' change mode, only the panel color and message are set and the save buttons are
                ' left as the loop set them. In any other mode neither branch runs.
                If Mode = DATA_FORM_MODE.ADD_MODE Then
                    If bAddedLine Then
                        If Not _ChangeFormShowing Then EnableDisableSaveButtons(True)
                        SetMessagePanelColor(_SSManager)
                        DisplayStatus("Added Line has not been saved")
                    Else
                        SetMessagePanelColor(_SSManager, False)
                    End If
                ElseIf Mode = DATA_FORM_MODE.CHANGE_MODE Then
                    If bChangedLine Then
                        SetMessagePanelColor(_SSManager)
                        DisplayStatus("Changed Line has not been saved")
                    Else
                        SetMessagePanelColor(_SSManager, False)
                    End If
                End If

            End If
            'Select desired row
            Try
                ' A valid rowToSelect is selected. The default of -1, or any out-of-range value,
                ' selects and scrolls to the last row. For example, with 5 rows and rowToSelect of
                ' 7, row 4 is selected.
                If qgPV.RowCount > 0 Then
                    If rowToSelect >= 0 AndAlso rowToSelect < qgPV.RowCount Then
                        .GoToRow(rowToSelect)
                        qgPV.CurrentCell = qgPV.Rows(rowToSelect).Cells(colStatus.Index)
                    Else
                        .GoToRow(qgPV.RowCount - 1)
                        qgPV.CurrentCell = qgPV.Rows(qgPV.RowCount - 1).Cells(colStatus.Index)
                        .TopDisplayRow(qgPV.RowCount - 1)
                    End If
                End If
            Catch ex As Exception

            End Try
        End With
    End Sub

    ''' <summary>
    ''' The toolbar buttons and the matching menu items are enabled or disabled together, so the two
    ''' ways of saving never disagree.
    ''' </summary>
    Private Sub EnableDisableSaveButtons(enable As Boolean)
        tsbSaveandReturn.Enabled = enable
        tsbSaveandStay.Enabled = enable
        SaveAndReturnMenuItem.Enabled = enable
        SaveAndStayMenuItem.Enabled = enable
    End Sub

    ''' <summary>
    ''' The account control is set up for the district before it is filled. With no current EP
    ''' record, the form is left cleared with saving disabled.
    ''' </summary>
    Private Sub DisplayPayablesRecord()
        Dim FormattedAcct As String
        Dim sAcctClass As String
        ClearForm()
        EnableDisableSaveButtons(False)
        SetUpAccountClass(qacAccount, objDistrict, False)
        If CurrPayablesRecord IsNot Nothing Then
            qtbPayablesNumber.Text = CurrPayablesRecord.Value.No
            qtbDescription.Text = CurrPayablesRecord.Value.Desc
            txtPONumber.Text = CurrPayablesRecord.Value.PoNo
            VendorNumber = CurrPayablesRecord.Value.VeNo
            VendorAddress = CurrPayablesRecord.Value.VeAddrNo
            Try
                'Bug 3190 Take the date from EP record as it is stored. Don't deal with century buffer because it will alter the date in the record
                qdpInvoiceDate.Value = CurrPayablesRecord.Value.DateStamp
            Catch ex As Exception

            End Try

            'Set X/B
            FormattedAcct = qacAccount.FormatAcct(CurrPayablesRecord.Value.Acctclass)
            ' The raw account class is kept for the account lookup, while the control displays the
            ' formatted version.
            sAcctClass = CurrPayablesRecord.Value.Acctclass
            qacAccount.Text = FormattedAcct
            lblEstablished.Text = "$" + Format(CurrPayablesRecord.Value.Amount, "#0.00")
            lblStatus.Text = CurrPayablesRecord.Value.Status
            'We are assuming that the fiscal year of the account coded in the EP matches the fiscal year of the EP itself
            Try
                ' The lookup uses the user's district, the current fiscal year and the EP's
                ' account class. Any exception is treated the same as an account that is not on
                ' file.
                CurrAccountRecord = GlobalServerCalls.GetAccountRecord(EntryPoint._MySocketProxy,
                                                                       New GlobalServerCalls.GetAccountRecordParms(
                                                                                TELTANORClass.UserDiNo,
                                                                                CurrFY,
                                                                                sAcctClass))
            Catch ex As Exception
                'Lookup failed - treat the account as not on file
                CurrAccountRecord = Nothing
            End Try
            ' The label text is picked in both cases, but the label is only visible when the
            ' account is missing or its Status is "C". An open account gets the text "Account is
            ' closed", but the label stays hidden.
            If CurrAccountRecord Is Nothing Then
                qlAccountClosed.Text = "Account not on file"
            Else
                qlAccountClosed.Text = "Account is closed"
            End If
            qlAccountClosed.Visible = CurrAccountRecord Is Nothing OrElse _
                CurrAccountRecord.Value.Status = "C"
            ' The audit line is built from the EP record's audit date, time and user id.
            lblAuditInfo.Text = GetAuditInfo(CurrPayablesRecord.Value.AuditDate, CurrPayablesRecord.Value.AuditTime, CurrPayablesRecord.Value.AuditId)
        End If

    End Sub

    ''' <summary>
    ''' Builds text shaped like "EP last updated &lt;date&gt; at &lt;time&gt; by  &lt;id&gt;". A
    ''' zero date is written as "&lt;unknown date&gt;", and the time is converted by MakeTime.
    ''' </summary>
    Private Function GetAuditInfo(auditDate As DateTime, auditTime As Int32, auditId As String) As String
        'Bug 3190 - Changed to use FormatTELTANORDateString instead of Make5.2KDate
        Dim AuditInfoStr As StringBuilder = New StringBuilder("EP last updated ")
        With AuditInfoStr
            If Not isZeroDate(auditDate) Then
                .Append(FormatTELTANORDateString(auditDate))
            Else
                .Append("<unknown date>")
            End If
            .Append(" at ") : .Append(MakeTime(auditTime))
            .Append(" by  ") : .Append(auditId)
        End With
        Return AuditInfoStr.ToString
    End Function
    Private Sub Instaprint()
        'This should call the instaPRint button on the Appropriation form BUT ONLY if that form is displayed.
        'For now, we will just leave an empty procedure that does not do anything.

    End Sub

    ''' <summary>
    ''' The first, previous, next and last controls are switched together on both the toolbar and
    ''' the menu.
    ''' </summary>
    Private Sub EnableDisableNavigation(enable As Boolean)
        'Array of moving controls - disabled all at once.
        'disable/enable all insertion options.
        Try
            tsbFirst.Enabled = enable
            tsbPrevious.Enabled = enable
            tsbNext.Enabled = enable
            tsbLast.Enabled = enable
            FirstRecordMenuItem.Enabled = enable
            PreviousRecordMenuItem.Enabled = enable
            NextRecordMenuItem.Enabled = enable
            LastRecordMenuItem.Enabled = enable
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "SSManager"

    ''' <summary>
    ''' The status strip manager is created once and reused on later calls. The mode text gets the
    ''' override suffix only when override is active and the form is not in view mode, the same rule
    ''' ValidateOverride applies.
    ''' </summary>
    Private Sub SetUpStatusStrips()
        If _SSManager Is Nothing Then _SSManager = New TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True,
                                     True,
                                     True,
                                     True,
                                     True,
                                     True,
                                     True,
                                     True,
                                     True,
                                     TELTANORStatusStripMode.Ready,
                                     _mode)
        If _IsOverrideMode AndAlso Me.Mode <> DATA_FORM_MODE.VIEW_MODE Then
            Me.DisplayMode(Me.Mode, " - Override Mode")
        Else
            Me.DisplayMode(Me.Mode, "")
        End If
        _SSManager.DataAccessModePanel.TextAlign = ContentAlignment.TopLeft
        ' The message panel handlers are attached after the strips are built, because they hang
        ' off the manager's MessagePanel.
        AddMessagePanelHandlers()

    End Sub
    Private Sub AddMessagePanelHandlers()
        Try
            AddHandler _SSManager.MessagePanel.Click, AddressOf MessagePanel_Click
            AddHandler _SSManager.MessagePanel.MouseUp, AddressOf MessagePanel_MouseUp
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Clicking the panel shows the whole status message in a dialog. Each period followed by two
    ''' spaces becomes a line break, so "Saved.  Done" shows as "Saved" and "Done" on separate
    ''' lines. An empty message shows nothing.
    ''' </summary>
    Private Sub MessagePanel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim msg As String = _SSManager.getStatusMessage
            If msg Is Nothing OrElse msg = "" Then Exit Sub
            MessageBox.Show(
                Replace(msg, ".  ", vbNewLine), "Status Message (Press Ctrl+C to Copy)",
                MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1
            )

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Only a right click opens the menu. The click point is relative to the panel, so the panel's
    ''' bounds offset is added to place the menu on its owner strip. For example, a click at X=15 on
    ''' a panel at X=200 opens at X=215.
    ''' </summary>
    Private Sub MessagePanel_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        Try
            If e.Button = MouseButtons.Right Then
                ContextMenuStrip_MessagePanel.Show(_SSManager.MessagePanel.Owner, New Point(e.X + _SSManager.MessagePanel.Bounds.X, e.Y + _SSManager.MessagePanel.Bounds.Y))
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clear and Copy are enabled only when a manager exists and its status message is not empty.
    ''' </summary>
    Private Sub ContextMenuStrip_MessagePanel_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip_MessagePanel.Opening
        Try
            If _SSManager Is Nothing Then
                cmsMessagePanel_Clear.Enabled = False
                cmsMessagePanel_Copy.Enabled = False
                Exit Sub
            End If

            If (_SSManager.getStatusMessage = "") Then
                cmsMessagePanel_Clear.Enabled = False
                cmsMessagePanel_Copy.Enabled = False
            Else
                cmsMessagePanel_Clear.Enabled = True
                cmsMessagePanel_Copy.Enabled = True
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub cmsMessagePanel_Clear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmsMessagePanel_Clear.Click
        Try
            If _SSManager Is Nothing Then Exit Sub
            ' Clears the status message held by the manager.
            _SSManager.clearStatusMessage()

        Catch ex As Exception

        End Try

    End Sub

    Private Sub cmsMessagePanel_Copy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmsMessagePanel_Copy.Click

        Try
            If _SSManager Is Nothing Then Exit Sub
            'Copy Status Message to Clipboard
            Dim msg As String = _SSManager.getStatusMessage
            ' An empty message leaves the clipboard as it was. Otherwise the clipboard is cleared
            ' and then set to the message text.
            If msg Is Nothing OrElse msg = "" Then Exit Sub
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(msg)

        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region "Setup methods"

#End Region

#Region "Private utility methods"

    ''' <summary>
    ''' Each menu item is paired with its toolbar button under one icon. The next-get pair goes
    ''' through SetupMenuAndButton with its extra arguments, and the message panel menu uses the
    ''' smaller icons.
    ''' </summary>
    Private Sub SetupIcons()

        Icon = GetTELTANORIcon("icoQSSACCOUNTSPAYABLE24")

        SetupMenuAndButtonAuto(ChangeMenuItem, tsbChange, "icoUP24")
        SetupMenuAndButtonAuto(InspectMenuItem, tsbInspect, "icoSEARCH224")
        SetupMenuAndButtonAuto(SaveAndReturnMenuItem, tsbSaveandReturn, "icoRETURN24")
        SetupMenuAndButtonAuto(SaveAndStayMenuItem, tsbSaveandStay, "icoFLOPPY24")
        SetupMenuAndButtonAuto(AddRecordMenuItem, tsbAdd, "icoCREATE24")
        SetupMenuAndButtonAuto(DeleteRecordMenuItem, tsbDelete, "icoDELETE24")
        SetupMenuAndButtonAuto(PrintScreenMenuItem, tsbPrintScreen, "icoPRINTSCREEN24")
        SetupMenuAndButtonAuto(mnuGridOutput, tsbGridOutput, "icoTABLE24")
        SetupMenuAndButtonAuto(tsmInstaprint, tsbInstaprint, "icoWRITE24")
        SetupMenuAndButtonAuto(FirstRecordMenuItem, tsbFirst, "icoFIRST24")
        SetupMenuAndButtonAuto(PreviousRecordMenuItem, tsbPrevious, "icoPREVIOUS24")
        SetupMenuAndButtonAuto(NextRecordMenuItem, tsbNext, "icoNEXT24")
        SetupMenuAndButtonAuto(LastRecordMenuItem, tsbLast, "icoLAST24")
        SetupMenuAndButtonAuto(tsmAttachments, tsbAttachments, "icoFOLDER24")

        ExitMenuItem.Image = GetTELTANORIcon("icoKILLAPP24").ToBitmap
        SetupMenuAndButton(tsmNextCLGet, tsbNextCLGet, "icoBINOCULRGO24", "", Nothing)

        cmsMessagePanel_Clear.Image = GetTELTANORIcon("icoERASE16").ToBitmap
        cmsMessagePanel_Copy.Image = GetTELTANORIcon("icoCOPY116").ToBitmap

    End Sub

    ''' <summary>
    ''' Deletion needs delete and access rights, a writable application and node, and RowIndex must
    ''' be the last grid row. For example, with 3 rows only RowIndex 2 qualifies, and an empty grid
    ''' always gives False.
    ''' </summary>
    Private Function CanDeleteCurrentRecord(RowIndex As Int32) As Boolean
        Return (UserSecurityManager.USERSEC_PCL020.DeleteAllowed AndAlso
            UserSecurityManager.USERSEC_PCL020.AllowAccess AndAlso
            ApplicationWritable AndAlso
            NodeWritable AndAlso
            qgPV.RowCount > 0 AndAlso
            RowIndex = qgPV.RowCount - 1)
    End Function

    ''' <summary>
    ''' BeginInvoke queues UpdateClipText onto the form's UI thread, and DoEvents then pumps pending
    ''' messages so the queued call can run.
    ''' </summary>
    Private Sub UpdateAccountClass(clipText As String)
        'Invokes a delegate function for cross-thread events.  It is a thread-save method for doing the same thing.
        Me.BeginInvoke(New UpdateAcctClassClipText(AddressOf UpdateClipText), New Object() {clipText})
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Writes the formatted account text into row 0's date column, then focuses the grid and starts
    ''' editing its current cell.
    ''' </summary>
    Private Sub UpdateClipText(clipText As String)
        qgPV.SetCellValue(colDate.Index, 0, qacAccount.FormatAcct(clipText))
        qgPV.Focus()
        qgPV.CurrentCell.Selected = True
        qgPV.BeginEdit(True)
    End Sub

    ''P 7986 change payment amounts only
    Private Sub FormatNumericFields()
        ' The payables number, the PO number and the first row's payment amount are normalized in
        ' this order.
        FormatPayablesNumber()
        FormatPONumber()
        FormatAmount()
    End Sub
    ''P 7986 change payment amounts only
    Private Sub FormatAmount()
        'Handles case where amount had been typed w/o decimal point and leading zeros
        Dim StrLiq As String

        Try
            ' EndEdit commits any edit still in progress in the grid, so the payment cell read
            ' below holds the typed value. Focus then moves off the grid.
            qgPV.EndEdit()
            If qtbPayablesNumber.Editable Then
                qtbPayablesNumber.Focus()
            Else
                qdpInvoiceDate.Focus()
            End If
        Catch ex As Exception

        End Try
        StrLiq = Nothing
        Try
            ' Only row 0's payment cell is reformatted. An empty cell, or one whose value cannot
            ' be read, is left unchanged.
            StrLiq = Trim(CStr(qgPV.GetCellValue(colPayment.Index, 0)))

        Catch ex As Exception

        End Try

        If Not String.IsNullOrEmpty(StrLiq) Then
            Try
                qgPV.SetCellValue(colPayment.Index, 0, GetFormattedNumericValue(StrLiq, 2, 9))
            Catch ex As Exception

            End Try
        End If

    End Sub

    Private Sub FormatPONumber()
        ' A blank PO number is reduced to an empty string. Otherwise it is formatted with the
        ' "000000" pattern, and the text stays as typed if formatting throws.
        If String.IsNullOrEmpty(Trim(txtPONumber.Text)) Then
            txtPONumber.Text = Trim(txtPONumber.Text)
        Else
            Try
                txtPONumber.Text = FormatNumericString(txtPONumber.Text, "000000")
            Catch
            End Try
        End If
    End Sub

    Private Sub FormatPayablesNumber()
        ' In add mode with autonumbering on, the payables number is left untouched, and other
        ' modes pad it the same way as the PO number.
        If Not (Mode = DATA_FORM_MODE.ADD_MODE AndAlso _AutonumberOn) Then
            If String.IsNullOrEmpty(Trim(qtbPayablesNumber.Text)) Then
                qtbPayablesNumber.Text = Trim(qtbPayablesNumber.Text)
            Else
                Try
                    qtbPayablesNumber.Text = FormatNumericString(qtbPayablesNumber.Text, "000000")
                Catch
                End Try
            End If
        End If
    End Sub

    ''' <param name="alert">Display alert if the override password is not correct?</param>
    Private Sub ValidateOverride(alert As Boolean)
        'Bug 2954 Changed form name to blank for prompt so message box works correctly
        frmOverridePassword.PromptForPassword(Me)
        Dim enteredPassword As String = frmOverridePassword.Password
        Dim districtPassword As String = objDistrict.OveridePwd

        ' The entered text is compared with the district's override password using VB string
        ' equality. A mismatch sets _IsOverrideMode to False, even if override mode was on before.
        _IsOverrideMode = enteredPassword = districtPassword

        If _IsOverrideMode Then
            ' After a successful override the menu item is disabled, so the prompt cannot be
            ' opened again from the menu.
            OverridePWMenuItem.Enabled = False
        End If
        If _IsOverrideMode AndAlso Me.Mode <> DATA_FORM_MODE.VIEW_MODE Then
            Me.DisplayMode(Me.Mode, " - Override Mode")
        Else
            Me.DisplayMode(Me.Mode, "")
        End If
        If alert AndAlso Not _IsOverrideMode Then MsgBox("Incorrect override password", MsgBoxStyle.Critical, "Override Failed")
    End Sub

#End Region

#Region "Interface IDataForm"

    Sub ClearDirtyFlag() Implements IDataForm.ClearDirtyFlag
        ' Resets only the IsDirty flag and changes no field values.
        IsDirty = False
    End Sub

    Sub ClearForm() Implements IDataForm.ClearForm
    End Sub

    Sub CloseForm() Implements IDataForm.CloseForm
        Me.Close()
    End Sub

    Sub CloseForm(ByVal caller As Object) Implements IDataForm.CloseForm
        'Allows the caller to be specified before the form is closed - this is used when working with a monitor
        '       to be able to close this form and get back to the monitor.
        _closeCaller = caller
        ' _closeCaller is already set when Close runs, so it is in place during the form's closing
        ' events.
        CloseForm()
    End Sub

#End Region

End Class
