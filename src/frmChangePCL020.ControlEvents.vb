' Keeps a payables payment change form in step with its mode and data. Edits mark the form dirty,
' and one routine turns the save commands and input controls on or off together, with the batch
' selection deciding whether the payment due date can be edited. One-shot timers run deferred
' work: tmrEnableSave enables saving and then clears the dirty flag, Timer1 restores focus and
' status after a failed save-all, and two others flash a note or animate two icons. The next-CL
' box pads a numeric CL number, passes it to the calling form and then reloads or closes this
' form. Other routines compute the maximum liquidatable amount and push labels right as their
' neighbours resize.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.GUI.Controls.SharedClasses
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations

Partial Public Class frmChangePCL020
    Inherits System.Windows.Forms.Form

#Region "Form Level Variables"

#End Region

#Region "IDataForm Implementations"
#End Region

#Region "Form Level Variables"
#End Region

#Region "Local Subs and Functions"
    ''' <summary>
    ''' The payment due picker starts disabled, read-only and out of the tab order. It is opened up
    ''' only when the form is not read-only, a batch environment exists and is not inactive, and the
    ''' selected batch item's tag is BatchMetaData whose BatchType is "X". In any other case, such
    ''' as no selection or a tag of another type, the locked default stays. EnableSave calls this
    ''' only when enabling.
    ''' </summary>
    Private Sub EnableDueDateByBatch()
        'set the default
        qdpPaymentDue.Enabled = False
        qdpPaymentDue.Editable = False
        qdpPaymentDue.DateTextBox.TabStop = False

        'now set based on batch type
        Dim currSelectedBatch As GlobalServerCalls.BatchMetaData
        If Mode <> DATA_FORM_MODE.READ_ONLY_MODE AndAlso _currBatchEnvironment IsNot Nothing Then

            If _currBatchEnvironment.BatchType <> BATCH_TYPE.INACTIVE_TYPE Then
                With qcbBatchNumber
                    If .SelectedItem IsNot Nothing Then
                        Dim li As TELTANORListItem = TryCast(.SelectedItem, TELTANORListItem)
                        If li IsNot Nothing Then
                            currSelectedBatch = TryCast(li.ListItemTag, GlobalServerCalls.BatchMetaData)
                            If currSelectedBatch IsNot Nothing Then

                                ' All three properties use the same test, so the picker is either
                                ' fully usable or fully locked, never half of each.
                                qdpPaymentDue.Enabled = currSelectedBatch.BatchType = "X"
                                qdpPaymentDue.Editable = currSelectedBatch.BatchType = "X"

                                qdpPaymentDue.DateTextBox.TabStop = currSelectedBatch.BatchType = "X"
                            End If
                        End If

                    End If

                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does nothing until the form has loaded, or while it is read-only. Each choice passes only
    ''' the controls it concerns and Nothing for the rest, and a value other than the four handled
    ''' here changes nothing.
    ''' </summary>
    Private Sub ChangeReuseValues(reuseWhat As ReuseChoices)

        If _FormLoaded = True Then
            If Mode <> DATA_FORM_MODE.READ_ONLY_MODE Then
                If reuseWhat = ReuseChoices.ALL Then
                    modGlobal.ChangeReuseValues(reuseWhat, qcbBatchNumber, qdpInvoiceDate, qtbDescription)
                ElseIf reuseWhat = ReuseChoices.Batch Then
                    modGlobal.ChangeReuseValues(reuseWhat, qcbBatchNumber, Nothing, Nothing)
                ElseIf reuseWhat = ReuseChoices.InvoiceDate Then
                    modGlobal.ChangeReuseValues(reuseWhat, Nothing, qdpInvoiceDate, Nothing)
                ElseIf reuseWhat = ReuseChoices.InvoiceDescription Then
                    modGlobal.ChangeReuseValues(reuseWhat, Nothing, Nothing, qtbDescription)
                End If
            End If
        End If
    End Sub
#End Region

#Region "Control and Menu Event Handlers"
    ''' <summary>
    ''' Each edit handler only marks the form dirty. tmrEnableSave_Tick clears the flag at its end,
    ''' so changes raised while the form is populated and enabled do not count as edits.
    ''' </summary>
    Private Sub qdpPaymentDue_ValueChanged(sender As Object, e As EventArgs) Handles qdpPaymentDue.ValueChanged
        Me.SetDirtyFlag()
    End Sub

    Private Sub qtbLiquidate_TextChanged(sender As Object, e As EventArgs) Handles qtbLiquidate.TextChanged
        Me.SetDirtyFlag()
    End Sub

    Private Sub qtbPayment_TextChanged(sender As Object, e As EventArgs) Handles qtbPayment.TextChanged
        Me.SetDirtyFlag()
    End Sub

    Private Sub qcbUseTax_SelectedIndexChanged(sender As Object, e As EventArgs) Handles qcbUseTax.SelectedIndexChanged
        Me.SetDirtyFlag()
        ' A new use tax choice also redisplays the use tax amount, so the shown amount follows the
        ' flag.
        DisplayUseTaxAmount()
    End Sub

    Private Sub qcb1099_SelectedIndexChanged(sender As Object, e As EventArgs) Handles qcb1099.SelectedIndexChanged
        Me.SetDirtyFlag()
    End Sub

    Private Sub UcVendorDisplay1__VendorAddressChanged(VendorAddress As String) Handles UcVendorDisplay1._VendorAddressChanged
        SetDirtyFlag()
    End Sub

    ''' <summary>
    ''' Switches every save command and editable input together. The batch combo also needs a set
    ''' batch environment that exists and is not inactive, and the refresh button follows the combo.
    ''' When enabling, the due date picker is handed to EnableDueDateByBatch so the batch type rule
    ''' still applies; when disabling, it is simply turned off and taken out of the tab order.
    ''' Exceptions are swallowed, so a failure partway leaves earlier controls changed and later
    ''' ones as they were.
    ''' </summary>
    Private Sub EnableSave(enable As Boolean)

        Try

            SaveAndReturnMenuItem.Enabled = enable
            SaveAllAndReturnMenuItem.Enabled = enable
            SaveAndStayMenuItem.Enabled = enable

            tsbSaveandReturn.Enabled = enable
            tsbSaveandStay.Enabled = enable
            tsbSaveAllAndReturn.Enabled = enable


            qcbStatus.Enabled = enable
            qdpInvoiceDate.Enabled = enable

            qtbDescription.Enabled = enable
            qcbBatchNumber.Enabled = enable AndAlso _BatchData.booEnvironmentSet AndAlso _currBatchEnvironment IsNot Nothing AndAlso
                _currBatchEnvironment.BatchType <> BATCH_TYPE.INACTIVE_TYPE
            qcbBatchRefresh.Enabled = qcbBatchNumber.Enabled

            If enable = True Then
                EnableDueDateByBatch()
            Else
                qdpPaymentDue.Enabled = enable
                qdpPaymentDue.DateTextBox.TabStop = enable
            End If


            qtbPayment.Enabled = enable
            qtbLiquidate.Enabled = enable
            qcbUseTax.Enabled = enable
            qcb1099.Enabled = enable

            txtRecon.Enabled = enable

            qcbDiscountFlag.Enabled = enable
            qtbDiscount.Enabled = enable

            UcVendorDisplay1.Enabled = enable

            LinkLabel1.Enabled = enable


        Catch ex As Exception
            'doesn't matter
        End Try

    End Sub

    ''' <summary>
    ''' The timer turns itself off first, so each start gives exactly one run. Saving is allowed
    ''' unless the form is read-only. Focus goes to _CtlToSelect when it is set and can take focus.
    ''' Otherwise edit mode focuses the status combo, and find mode focuses the next-CL box when
    ''' that box is enabled. The two Try blocks are separate, so a focus failure does not stop the
    ''' final enable, the dirty-flag reset or the done flag.
    ''' </summary>
    Private Sub tmrEnableSave_Tick(sender As Object, e As EventArgs) Handles tmrEnableSave.Tick
        tmrEnableSave.Enabled = False

        Try
            Dim canSave As Boolean = _mode <> DATA_FORM_MODE.READ_ONLY_MODE

            EnableSave(canSave)

            If canSave = True Then
                If _CtlToSelect IsNot Nothing Then
                    If _CtlToSelect.CanFocus = True Then
                        _CtlToSelect.Focus()
                    End If
                Else
                    'set to the first control we want
                    If _mode = DATA_FORM_MODE.EDIT_MODE Then
                        If qcbStatus.CanFocus = True Then qcbStatus.Focus()
                    ElseIf _mode = DATA_FORM_MODE.FIND_MODE Then
                        If tstNextCL.Enabled Then
                            If qcbStatus.CanFocus = True Then qcbStatus.Focus() 'need to give it focus FIRST else Cmb gets selected and the tstNextCL is immediately reset to the cmb text
                            tstNextCL.Focus()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            'doesn't matter, not important to keep informed.
        End Try

        'final enable of save if we have to
        Try
            ' SaveAllAndReturn checks _SaveEnabled, so it is recomputed here from the mode, not
            ' left from earlier.
            _SaveEnabled = _mode <> DATA_FORM_MODE.READ_ONLY_MODE
            EnableSave(_SaveEnabled)

            Me.BringToFront()
            Me.Focus()

            ' Clearing the flag after enabling and focusing discards any change events those steps
            ' raised, so a freshly shown record does not count as edited.
            ClearDirtyFlag()

            tmrEnableSave_Done = True

        Catch ex As Exception
            'do nothing
        End Try

    End Sub
    Private Sub btnClearPaymentDueDate_DEBUGONLY_Click(sender As Object, e As EventArgs)
        ClearDate(qdpPaymentDue)
    End Sub

    'nuts to you too microsoft, a combination of these steps are the only way that I have been able to figure out how to set a datepicker to null.
    Private Sub ClearDate(ByRef qdp As TELTANORDateTimePicker2)
        qdp.Text = ""
        qdp.Text = ""
        qdp.Text = ""
        qdp.Text = "12/31/1899"
        qdp.ClearDate()
    End Sub

    ''' <summary>
    ''' Wired to both the menu item and the toolbar button, and it acts only on numeric text. The
    ''' number is made into a six-character string filled with '0' and handed to the calling form,
    ''' whose own Get button is then clicked. The mode is captured beforehand because that click can
    ''' move this form out of find mode. If the form was in find mode and has left it, the calling
    ''' form is put back into find mode and this form is cleared and refreshed. If it was in another
    ''' mode, the form closes. If the form is still in find mode, nothing more happens.
    ''' </summary>
    Private Sub NextCLGet_Click(sender As Object, e As EventArgs) Handles tsmNextCLGet.Click, tsbNextCLGet.Click
        Dim s As String = tstNextCL.Text
        Dim currMode = Mode

        If IsNumeric(s) = True Then
            s = CoreRoutines.GetFixedLengthString(s, 6, "0"c, False)
            tstNextCL.Text = s
            tstNextCL.SelectAll()

            If CallingForm IsNot Nothing Then
                Dim callingFormPCL As frmPCL020Info = TryCast(CallingForm, frmPCL020Info)
                callingFormPCL.tstNextCL.Text = s
                callingFormPCL.tstNextCL.SelectAll()
                callingFormPCL.tsbNextCLGet.PerformClick()
            End If


            If Mode <> DATA_FORM_MODE.FIND_MODE Then
                If currMode = DATA_FORM_MODE.FIND_MODE Then
                    'give the calling form a chance to get to find mode before us.
                    If CallingForm IsNot Nothing Then
                        Dim callingFormPCL As frmPCL020Info = TryCast(CallingForm, frmPCL020Info)
                        ' The flag is raised only for the length of the Mode assignment, so the
                        ' calling form can tell this mode change came from here.
                        callingFormPCL._ModeSetFromChangeForm = True
                        callingFormPCL.Mode = DATA_FORM_MODE.FIND_MODE
                        callingFormPCL._ModeSetFromChangeForm = False
                    End If
                    ClearDirtyFlag()
                    ClearForm()
                    RefreshData()
                Else
                    ClearDirtyFlag()
                    Me.Close()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Non-numeric text, such as the "&lt;Enter CL#&gt;" prompt that Leave puts back, is wiped so
    ''' the user types into an empty box. Numeric text is selected so that typing replaces it.
    ''' </summary>
    Private Sub tstNextCL_Enter(sender As Object, e As EventArgs) Handles tstNextCL.Enter
        With tstNextCL
            If IsNumeric(.Text) = False Then
                .Text = ""
            Else
                .SelectAll()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Only digits, Tab, Enter and Backspace get through; every other key is swallowed. Enter runs
    ''' the Get button only when the text is numeric and the form is in neither read-only nor edit
    ''' mode. A dirty form first asks ConfirmClose, and answering no keeps the current record.
    ''' </summary>
    Private Sub tstNextCL_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tstNextCL.KeyPress
        If Char.IsNumber(e.KeyChar) = False Then
            If e.KeyChar <> ChrW(Keys.Tab) AndAlso e.KeyChar <> ChrW(Keys.Enter) AndAlso e.KeyChar <> ChrW(Keys.Back) Then
                e.Handled = True
            ElseIf e.KeyChar = ChrW(Keys.Enter) AndAlso IsNumeric(tstNextCL.Text) = True AndAlso
                    Mode <> DATA_FORM_MODE.READ_ONLY_MODE AndAlso Mode <> DATA_FORM_MODE.EDIT_MODE Then

                If IsDirty = True Then
                    If ConfirmClose("Payables Payment Entry") = True Then
                        tsbNextCLGet.PerformClick()
                    End If
                Else
                    tsbNextCLGet.PerformClick()
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Putting the prompt back also raises TextChanged, and EnableNextCLButtons then disables Get
    ''' because the prompt is not numeric.
    ''' </summary>
    Private Sub tstNextCL_Leave(sender As Object, e As EventArgs) Handles tstNextCL.Leave
        With tstNextCL
            If IsNumeric(.Text) = False Then
                .Text = "<Enter CL#>"
            End If
        End With
    End Sub

    Private Sub tstNextCL_TextChanged(sender As Object, e As EventArgs) Handles tstNextCL.TextChanged
        EnableNextCLButtons()
    End Sub

    ''' <summary>
    ''' The CL number counts as valid when its trimmed text is numeric, so " 12 " passes. The Get
    ''' button and menu item need a valid number and find mode, while the box and its label follow
    ''' find mode alone. The menu text shows the six-character form of the number, and the tooltip
    ''' adds the shortcut display string in brackets.
    ''' </summary>
    Private Sub EnableNextCLButtons()


        Dim currCL As String = ""
        Dim isValidCl As Boolean

        Try
            Dim localTextBox = tstNextCL
            If localTextBox IsNot Nothing Then
                currCL = Trim(localTextBox.Text)
                If IsNumeric(currCL) = True Then
                    isValidCl = True
                End If
            End If
        Catch ex As Exception
            'doesn't matter
        End Try

        tsbNextCLGet.Enabled = isValidCl AndAlso _mode = DATA_FORM_MODE.FIND_MODE
        tsmNextCLGet.Enabled = tsbNextCLGet.Enabled
        tstNextCL.Enabled = _mode = DATA_FORM_MODE.FIND_MODE
        tslNextCL.Enabled = _mode = DATA_FORM_MODE.FIND_MODE

        If isValidCl = True Then
            Dim padded_cl As String = CoreRoutines.GetFixedLengthString(currCL, 6, "0"c, False)
            tsmNextCLGet.Text = "Get Next CL #" & padded_cl
            tsbNextCLGet.ToolTipText = tsmNextCLGet.Text & " [" & tsmNextCLGet.ShortcutKeyDisplayString & "]"
        Else
            tsmNextCLGet.Text = "Get Next CL"
            tsbNextCLGet.ToolTipText = tsmNextCLGet.Text & " [" & tsmNextCLGet.ShortcutKeyDisplayString & "]"
        End If
    End Sub

    Private Sub tslNextCL_Click(sender As Object, e As EventArgs) Handles tslNextCL.Click
        tstNextCL.Focus()
    End Sub

    ''' <summary>
    ''' Tick counter for tmrFlashNote; it is reset to 0 when a flash sequence ends, ready for the
    ''' next start.
    ''' </summary>
    Private flashCount As Integer

    ''' <summary>
    ''' Odd counts paint yellow and even counts pale green, so counts 0 to 7 give four yellow
    ''' flashes. On the ninth tick (count 8) both labels are left green, the counter resets and the
    ''' timer stops. DoEvents repaints between ticks.
    ''' </summary>
    Private Sub tmrFlashNote_Tick(sender As Object, e As EventArgs) Handles tmrFlashNote.Tick

        If flashCount = 8 Then
            flashCount = 0
            tmrFlashNote.Enabled = False
            qlFieldsReversed.BackColor = Color.PaleGreen
            LinkLabel1.BackColor = Color.PaleGreen
        Else
            If flashCount Mod 2 = 1 Then
                qlFieldsReversed.BackColor = Color.Yellow
                LinkLabel1.BackColor = Color.Yellow
            Else
                qlFieldsReversed.BackColor = Color.PaleGreen
                LinkLabel1.BackColor = Color.PaleGreen
            End If

            Application.DoEvents()
            flashCount = flashCount + 1
        End If
    End Sub

    ''' <summary>
    ''' Reloads the balance and the three option lists, then recomputes _maxliq. For example, 1234.5
    ''' is shown as "Max Liquidatable = $1,234.50". NextCLGet_Click calls this after ClearForm.
    ''' </summary>
    Public Sub RefreshData()
        DisplayCurrentBalance()
        PopulateUseTaxFlags()
        PopulatePaymentActions()
        Populate1099Flags()

        _maxliq = MaxLiquidatable()
        qlMaxLiq.Text = "Max Liquidatable = " & Format(_maxliq, "$#,##0.00")


    End Sub
    Private Function MaxLiquidatable() As Double

        If Mode = DATA_FORM_MODE.FIND_MODE Then
            Return CurrBalance
        Else

            Dim paymentRecord As PCL020Manager.EMPaymentRecord = Nothing
            Dim record As EP_PAYMENT = Nothing
            Dim liqsum As Double
            Dim liqavail = CurrBalance
            If CurrEMPaymentRecords IsNot Nothing AndAlso CurrEMPaymentRecords.EMPayments IsNot Nothing Then
                If CurrTransactionLineIdx = CurrEMPaymentRecords.EMPayments.Length - 1 Then
                    'last item, grab the disposition of the last liquidate entry to set the max.
                    Dim temp As Decimal = New Decimal(CurrPayablesRecord.Value.Amount)
                    For idx As Integer = 0 To CurrEMPaymentRecords.EMPayments.Length - 1
                        If idx <> CurrTransactionLineIdx Then
                            paymentRecord = CurrEMPaymentRecords.EMPayments(idx)

                            Dim currStatus = paymentRecord.Value.Status
                            If currStatus IsNot Nothing Then
                                If Trim(currStatus) = "O" Then
                                    'liquidate payment with this disposition 
                                    temp = New Decimal(paymentRecord.Value.Liq)
                                Else
                                    'reduce the temp liq amount
                                    temp -= New Decimal(paymentRecord.Value.Liq)
                                End If
                            End If
                        End If
                    Next
                    Return temp
                Else

                    liqsum = 0

                    For idx As Integer = CurrTransactionLineIdx + 1 To CurrEMPaymentRecords.EMPayments.Length - 1
                        paymentRecord = CurrEMPaymentRecords.EMPayments(idx)
                        ' Each later line is rebuilt as an EP_PAYMENT from its string form, using
                        ' the server data type, before its Liq is added.
                        record = record.FromString(paymentRecord.Value.AsString(EntryPoint._MySocketProxy.ServerDataType), EntryPoint._MySocketProxy.ServerDataType)

                        liqsum += record.Liq

                    Next

                End If
            End If

            Return liqavail - liqsum
        End If
    End Function

    Private Sub tsbSaveAllAndReturn_Click(sender As Object, e As EventArgs) Handles SaveAllAndReturnMenuItem.Click, tsbSaveAllAndReturn.Click
        Me.SaveAllAndReturn()
    End Sub

    ''' <summary>
    ''' Returns early only when both _SaveEnabled and _F2 are false. Clearing _SaveEnabled before
    ''' SaveData makes a second click return early, unless _F2 is set. On success the form marks
    ''' itself as closing with save-all and closes. On failure the controls are re-enabled and
    ''' Timer1 restores focus and the status message. _SaveEnabled stays false until Save_MouseUp or
    ''' Form_KeyUp sets it again.
    ''' </summary>
    Private Sub SaveAllAndReturn()
        'can't do a save all and return unless we haven't yet saved and the frmChangeEnv isn't doing a save and return

        If Not Me._SaveEnabled And Not Me._F2 Then
            Exit Sub
        End If


        Me._SaveEnabled = False
        Dim saved As Boolean = SaveData()
        If saved = True Then
            Me.ClearDirtyFlag()
            Me.DisplayStatus("")
            _FormClosing = True
            frmChangePCL020ClosingWithSaveALL = True
            Me.Close()
        Else
            EnableSave(True)
            Timer1.Enabled = True
        End If
    End Sub


    Private Sub SaveAndReturnMenuItem_DoubleClick(sender As Object, e As EventArgs) Handles SaveAndReturnMenuItem.DoubleClick
    End Sub

    ''' <summary>
    ''' A mouse-up on any save command, or any key-up on the form, re-arms _SaveEnabled, so the
    ''' guard in SaveAllAndReturn holds only until the user acts again.
    ''' </summary>
    Private Sub Save_MouseUp(sender As Object, e As MouseEventArgs) Handles tsbSaveandReturn.MouseUp, tsbSaveandStay.MouseUp,
            SaveAndReturnMenuItem.MouseUp, SaveAndStayMenuItem.MouseUp
        _SaveEnabled = True
    End Sub

    Private Sub Form_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        _SaveEnabled = True
    End Sub

    ''' <summary>
    ''' Restores the inherit-address check and its icon first, then the stored bounds, which are
    ''' skipped when nothing was stored. Any exception leaves the form's default size and position.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            tsmInheritAddressFromSetup.Checked = frmChangePCL020InheritAddressFromSetup
            SetIcon()

            Dim s As String = frmChangePCL020LocSize
            If s = "" Then Exit Sub
            SetupFormLocSize(Me, s, False)


        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Bounds are stored only in the normal window state, so a minimized or maximized size never
    ''' replaces them. The format is "left,top,width,height", for example "100,50,800,600", which
    ''' LoadSettings passes to SetupFormLocSize.
    ''' </summary>
    Private Sub SaveSettings()
        If Me.WindowState = FormWindowState.Normal Then
            frmChangePCL020LocSize = Me.Left.ToString & "," & Me.Top.ToString & "," &
                                Me.Width.ToString & "," & Me.Height.ToString
        End If
    End Sub

    ''' <summary>
    ''' One-shot timer. The status message is read before focus moves. With no _CtlToSelect, find
    ''' mode focuses the next-CL box and edit mode focuses the toolbar and selects Exit. Otherwise
    ''' combo boxes go through FocusComboBox, and a date picker has the control before it in tab
    ''' order selected, because SelectNextControl runs backward from it. The message is shown only
    ''' in the _CtlToSelect branch.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Dim msg As String = ""
        If _SSManager IsNot Nothing Then
            msg = _SSManager.getStatusMessage()
        End If


        If _CtlToSelect Is Nothing Then
            If Me.Mode = DATA_FORM_MODE.FIND_MODE Then
                If tstNextCL.CanSelect Then
                    tstNextCL.Focus()
                End If
            ElseIf Mode = DATA_FORM_MODE.EDIT_MODE Then
                If tsbExit.CanSelect Then
                    tsCLPayments.Focus()
                    tsbExit.Select()
                End If
            End If
        Else
            Dim objtype As Object
            Try
                objtype = _CtlToSelect
                ' The type test is exact, so a class derived from either control type takes the
                ' plain Select path.
                If _CtlToSelect.GetType() Is GetType(TELTANORComboBox) Then
                    FocusComboBox(TryCast(_CtlToSelect, TELTANORComboBox), True)
                ElseIf _CtlToSelect.GetType() Is GetType(TELTANORDateTimePicker2) Then
                    Me.SelectNextControl(_CtlToSelect, False, False, True, False)
                Else
                    _CtlToSelect.Select()
                End If
            Catch ex As Exception
                'doesn't matter
            End Try

            'display status
            Me.DisplayStatus(msg)

        End If
    End Sub

    ''' <summary>
    ''' Frame counter for tmrMove, from 0 to 60.
    ''' </summary>
    Private moveStep As Integer

    ''' <summary>
    ''' Over 61 ticks, picBlue slides from the payment row down to the liquidate row while picGreen
    ''' slides the other way. Vertical steps use integer division: a 30-pixel gap moves 15 pixels by
    ''' step 30. picGreen also swings right by 5 + sin(3 × step degrees) × 40 pixels, peaking at 45
    ''' at step 30 and back to 5 at step 60, and turns one full circle at 6 degrees per step. After
    ''' the last frame, both icons are set in their swapped rows, the counter resets and the timer
    ''' stops.
    ''' </summary>
    Private Sub tmrMove_Tick(sender As Object, e As EventArgs) Handles tmrMove.Tick

        Dim beginleft As Integer
        Dim endleft As Integer
        Dim begintop As Integer
        Dim endtop As Integer
        Dim yarate As Double

        ' The static bitmap is loaded on the first tick and reused for every later rotation and
        ' for the final unrotated image.
        Static bmpGreen As Bitmap = Nothing
        If bmpGreen Is Nothing Then
            bmpGreen = TELTANORGlobal.GetTELTANORIcon("icoREWINDGREEN16").ToBitmap()
        End If

        beginleft = qtbPayment.Left + qtbPayment.Width
        endleft = qtbPayment.Left + qtbPayment.Width
        begintop = qtbPayment.Top - 2
        endtop = qtbLiquidate.Top - 2
        yarate = 360 - (moveStep * 6)
        Dim xarate As Double
        xarate = Math.Sin((moveStep * 3) * (Math.PI / 180))

        endleft = beginleft + 5 + (xarate * 40)

        picBlue.Location = New Point(beginleft, begintop + (moveStep * (endtop - begintop) \ 60))
        picGreen.Location = New Point(endleft, endtop - (moveStep * (endtop - begintop) \ 60))
        picGreen.Image = RotateBitmap(bmpGreen, 360 - (moveStep * 6))
        picGreen.BackColor = Color.PaleGreen

        'increment
        moveStep += 1

        'done?
        If moveStep = 61 Then
            picGreen.Image = bmpGreen
            picGreen.Location = New Point(beginleft, begintop)
            picBlue.Location = New Point(beginleft, endtop)

            moveStep = 0
            tmrMove.Enabled = False
        End If
    End Sub

    Private Sub picGreen_Click(sender As Object, e As EventArgs) Handles picBlue.Click, picGreen.Click

    End Sub

    ''' <summary>
    ''' Passes the batch label's status text on to the form's status display.
    ''' </summary>
    Private Sub UcBatchInfoLabel1_DisplayStatus(msg As String) Handles UcBatchInfoLabel1.DisplayStatus
        Me.DisplayStatus(msg)
    End Sub

    ''' <summary>
    ''' Saves the setting and updates the icon. When inheriting is switched on in find mode, and the
    ''' current payment record's tag is not "A" (or there is no record or tag), the payable's vendor
    ''' address number is copied into the vendor display. This happens only when both that number
    ''' and the vendor number are numeric.
    ''' </summary>
    Private Sub tsmInheritAddressFromSetup_CheckedChanged(sender As Object, e As EventArgs) Handles tsmInheritAddressFromSetup.CheckedChanged
        Try
            frmChangePCL020InheritAddressFromSetup = tsmInheritAddressFromSetup.Checked
            SetIcon()
            'update address if necessary:
            If frmChangePCL020InheritAddressFromSetup = True AndAlso _mode = DATA_FORM_MODE.FIND_MODE Then
                If CurrEMPaymentRecord Is Nothing OrElse CurrEMPaymentRecord.Value.Tag Is Nothing OrElse CurrEMPaymentRecord.Value.Tag.ToString() <> "A" Then
                    If _currPayablesRecord IsNot Nothing Then
                        If IsNumeric(_currPayablesRecord.Value.VeAddrNo) Then
                            If CurrVendorRecord IsNot Nothing Then
                                If IsNumeric(CurrVendorRecord.Value.No) Then
                                    UcVendorDisplay1.VendorAddress = _currPayablesRecord.Value.VeAddrNo
                                End If

                            End If

                        End If


                    End If
                End If

            End If

        Catch ex As Exception
            'doesn't matter
        End Try
    End Sub


    ''' <summary>
    ''' Shows the tacked icon while inheriting is on and the plain tack icon otherwise; a failed
    ''' icon load leaves the current image.
    ''' </summary>
    Private Sub SetIcon()
        Try
            With tsmInheritAddressFromSetup
                If frmChangePCL020InheritAddressFromSetup = True Then
                    .Image = TELTANORGlobal.GetTELTANORIcon("icoTACKED24").ToBitmap()
                Else
                    .Image = TELTANORGlobal.GetTELTANORIcon("icoTACK24").ToBitmap()
                End If
            End With
        Catch ex As Exception
            'doesn't matter
        End Try
    End Sub

    ''' <summary>
    ''' False until qlVendorID_SizeChanged first completes. That first run places the labels
    ''' whatever their position; later runs only move them right.
    ''' </summary>
    Private assignedInitialWidth As Boolean
    ''' <summary>
    ''' Runs only after the form is initialized. The closed label and the budget balance label move
    ''' right when they would overlap, never left. For example, left 10, width 120 and margin 3 give
    ''' 133. The budget balance label is also aligned to this label's top.
    ''' </summary>
    Private Sub qlAccountClass_SizeChanged(sender As Object, e As EventArgs) Handles qlAccountClass.SizeChanged
        Try
            If _FormInitialized = False Then Exit Sub

            Dim desired_left As Integer
            'set the left of the acct closed label to the right of this control
            desired_left = qlAccountClass.Left + qlAccountClass.Width + qlAccountClosed.Margin.Left
            If qlAccountClosed.Left < desired_left Then qlAccountClosed.Location = New Point(desired_left, qlAccountClosed.Top)

            'set the left of the budget balance label to the right of this control
            If qlBudgetBalance.Left < desired_left Then

                qlBudgetBalance.Location = New Point(desired_left, qlAccountClass.Top)
            End If
        Catch ex As Exception
            'doesn't matter
        End Try
    End Sub

    ''' <summary>
    ''' For a deleted vendor, the deleted label sits after the ID and the withhold label after the
    ''' deleted label. Otherwise the withhold label sits directly after the ID.
    ''' </summary>
    Private Sub qlVendorID_SizeChanged(sender As Object, e As EventArgs) Handles qlVendorID.SizeChanged
        Try
            If _FormInitialized = False Then Exit Sub

            Dim desired_left As Integer
            'set the left of the vendor deleted label to the right of this control
            If CurrVendorRecord IsNot Nothing AndAlso CurrVendorRecord.Value.No <> "" AndAlso CurrVendorRecord.Value.Deleted = "Y" Then
                desired_left = qlVendorID.Left + qlVendorID.Width + qlVendorDeleted.Margin.Left
                If assignedInitialWidth = False OrElse qlVendorDeleted.Left < desired_left Then
                    qlVendorDeleted.Location = New Point(desired_left, qlVendorDeleted.Top)


                    'also set the withhold label
                    lblWithhold.Location = New Point(qlVendorDeleted.Left + qlVendorDeleted.Width + lblWithhold.Margin.Left, qlVendorDeleted.Top)

                End If
            Else

                desired_left = qlVendorID.Left + qlVendorID.Width + lblWithhold.Margin.Left
                If assignedInitialWidth = False OrElse lblWithhold.Left < desired_left Then
                    lblWithhold.Location = New Point(desired_left, lblWithhold.Top)

                End If

            End If


            assignedInitialWidth = True

        Catch ex As Exception
            'doesn't matter
        End Try
    End Sub

    ''' <summary>
    ''' Asks for the "PV" balance of a single account for the user's UserDiNo and year. A missing or
    ''' empty result gives 0, and unparseable text also gives 0 because TryParse leaves bal at 0.
    ''' </summary>
    Private Function GetBudgetBalance(cliptext As String) As Double
        Dim bals() As String
        Dim bal As Double

        Dim accts(0) As String
        accts(0) = cliptext
        bals = GlobalServerCalls.BalanceAmt.GetBalance("PV", TELTANORClass.UserDiNo, TELTANORClass.UserYear, accts)

        If bals Is Nothing OrElse bals.Length = 0 Then
            Return 0
        Else

            Try
                Double.TryParse(bals(0), bal)
            Catch ex As Exception
                'doesn't matter
            End Try
            Return bal
        End If
    End Function

    ''' <summary>
    ''' The PO label moves right only when it would overlap. The PO number is always placed just
    ''' right of the PO label, on the payable number's row.
    ''' </summary>
    Private Sub qlPayableNumber_SizeChanged(sender As Object, e As EventArgs) Handles qlPayableNumber.SizeChanged
        Try
            If _FormInitialized = False Then Exit Sub

            Dim desired_left As Integer
            'set the left of the PO number label to the right of this control
            desired_left = qlPayableNumber.Left + qlPayableNumber.Width + qlPONumLabel.Margin.Left
            If qlPONumLabel.Left < desired_left Then qlPONumLabel.Location = New Point(desired_left, qlPayableNumber.Top)

            desired_left = qlPONumLabel.Left + qlPONumLabel.Width + qlPONumber.Margin.Left
            qlPONumber.Location = New Point(desired_left, qlPayableNumber.Top)

        Catch ex As Exception
            'doesn't matter
        End Try
    End Sub

#End Region

End Class
