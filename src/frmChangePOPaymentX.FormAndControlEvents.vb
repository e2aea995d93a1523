' Handles the events of a window that adds, changes or inspects one payment line of a purchase
' order, opened from and reporting back to a calling frmPOPaymentsX. Load and Shown set the
' caption, apply the batch, description and date reuse preferences, and hand focus to a one-shot
' Timer1 that selects a control and shows the status message. Field edits call SetDirtyFlag and
' refresh the derived labels (discount and net, use tax, maximum liquidation), and choosing a
' payment type fills the amounts and allows saving. The save actions call SaveData and then close,
' stay cleared for the next payment, or move the calling form to its next account line, while the
' next-PO boxes forward numbers to the calling form. _FormLoaded, _FormClosing, _SaveEnabled, _F2,
' _F9 and _NextPOGetInProgress are form state that these handlers set and check to order or block
' each other.
Imports TELTANORSystem.QSSNETBase.CoreRoutines
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Controls

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports TELTANORSystem.GUI.Controls.SharedClasses
Imports System.Windows.Forms
Imports System.Threading

Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmChangePOPaymentX
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region "Form/Screen properties and variables"

#End Region

#Region "Form/Screen Events"

    ''' <summary>
    ''' Runs once before the form is shown: hides the developer items, restores settings, chooses
    ''' caption and window-menu entry by mode, applies the reuse preferences in add mode, clears the
    ''' dirty flag so load-time values don't count as edits, and finally sets _FormLoaded, which
    ''' ChangeReuseValues checks before recording reuse values.
    ''' </summary>
    Private Sub frmChangePOPaymentX_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        
        mnuDeveloper.Visible = False : mnuDeveloper.Enabled = False
        tsmDEVAddP.Visible = False : tsmDEVAddP.Enabled = False
        qlMaxLiq.Visible = False

        tsbSaveAllAndReturn.Visible = True
        SaveAllAndReturnMenuItem.Visible = True

        ' SaveAllAndReturn sets this flag to True just before it closes the form, so it is reset
        ' here to stay False for every other way of closing.
        frmChangePOPaymentsXClosingWithSaveALL = False


        ' LoadSettings restores the inherit-address menu check and the saved window location and
        ' size before the mode-specific setup below.
        LoadSettings()

        If Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.dfmChange Then
            _FormCaption = "Change PO Payment "
            ' Save and Next only applies to adding, so it is turned off for change (and below for
            ' inspect); in add mode its state is left to the last-account-line check near the end
            ' of Load.
            WindowMenu_Add(Me, "Change PO Payment", False) : tsbSaveAndNext.Enabled = False : tsmSaveAndNext.Enabled = False
        ElseIf Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.dfmAdd Then

            _FormCaption = "Add PO Payment "

            WindowMenu_Add(Me, "Add PO Payment", False)

#Region "Reuse"
            If _PrefReuseBatch Then
                ' Selects the remembered batch by its text and then calls the SelectedIndexChanged
                ' handler directly so EnableDueDateByBatch runs for that batch.
                SelectItemByString(qcbBatchNumber, ReuseBatch, True, True, -1)
                qcbBatchNumber_SelectedIndexChanged(Nothing, New System.EventArgs)
            End If
            If _PrefReuseInvoiceDescription Then
                ' A reused description is only written into an empty box, so text already present
                ' is kept.
                If qtbDescription.Text.Trim = "" Then qtbDescription.Text = ReuseInvoice
            End If
            If _PrefReuseInvoiceDate Then
                ' A zero reused date, and likewise date reuse switched off, falls back to the
                ' current software date.
                If isZeroDate(ReuseInvoiceDate) Then
                    qdpInvoiceDate.Value = CurrSoftwareDate
                Else
                    qdpInvoiceDate.Value = ReuseInvoiceDate
                End If
            Else
                qdpInvoiceDate.Value = CurrSoftwareDate
            End If
#End Region
        ElseIf Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.dfmInspect Then
            _FormCaption = "Inspect PO Payment "
            WindowMenu_Add(Me, "Inspect PO Payment", False) : tsbSaveAndNext.Enabled = False : tsmSaveAndNext.Enabled = False
        End If

        ' The separate-check box is disabled and hidden when the user's security setting does not
        ' allow it.
        If Not UserSecurityManager.USERSEC_APYSEPCK.POSepCheckVisible Then
            qchkSeparateCheck.Enabled = False
            qchkSeparateCheck.Visible = False
        End If

        ' DisplayDiscNet ends with SetDirtyFlag outside inspect mode, so it has to run before
        ' ClearDirtyFlag below or the new form would start out dirty.
        DisplayDiscNet()

        Me.Text = _FormCaption

        ' The assignments above go through TextChanged and ValueChanged handlers that call
        ' SetDirtyFlag, so the flag is cleared only after all of them; otherwise closing an
        ' untouched form would ask for confirmation.
        ClearDirtyFlag()

        'Disable Save and Next button if this is the last record of account line
        'Disable ctrl+N key
        Try
            ' If CallingForm is not a frmPOPaymentsX the TryCast gives Nothing, the property
            ' access throws and the empty Catch leaves Save and Next as set above.
            If CallingForm Is Nothing = False Then
                If TryCast(CallingForm, frmPOPaymentsX).LastAccountLine Then
                    tsbSaveAndNext.Enabled = False : tsmSaveAndNext.Enabled = False
                End If
            End If
        Catch ex As Exception

        End Try

        Try
            ' Key-up handlers are attached to the form's text boxes; a failure here is ignored so
            ' loading still completes.
            AddHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception

        End Try

        ' Set last so that reuse values are only recorded from validation and value-change events
        ' raised after loading, not by the values Load itself assigns.
        _FormLoaded = True


    End Sub 'frmChangePOPaymentX_Load

    Private Sub frmChangePOPaymentX_Resize(sender As Object, e As EventArgs) Handles Me.Resize

    End Sub 'Resize

    ''' <summary>
    ''' Focus is not moved here: the status combo is stored in _CtlToSelect and Timer1 selects it on
    ''' its first tick, after the form is on screen; then DataFormShown is raised, the next-PO
    ''' buttons are set for the mode, and the reversed-fields note is either hidden or started
    ''' flashing.
    ''' </summary>
    Private Sub frmChangePOPaymentX_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try
            frmWait.Close() 'show the form to edit data in the background
            Me.Activate()

            _CtlToSelect = qcbStatus

            ' Timer1_Tick turns itself off on entry, so enabling it here gives a single delayed
            ' focus step.
            Timer1.Enabled = True

        Catch ex As Exception

        End Try

        RaiseEvent DataFormShown(sender, e)

        EnableNextPOButtons()

        ' _SettingDontShowMsg1 is set by LinkLabel1_LinkClicked; once set, the note, its pictures
        ' and its link stay hidden on later showings.
        If _SettingDontShowMsg1 Then
            qlFieldsReversed.Visible = False
            picBlue.Visible = False
            picGreen.Visible = False
            LinkLabel1.Visible = False
            qlPicBackground.Visible = False
        Else
            ' tmrFlashNote blinks the note a fixed number of times and then stops itself (see its
            ' Tick handler).
            tmrFlashNote.Enabled = True
            tmrMove.Enabled = True
        End If

    End Sub 'Shown

#End Region

#Region "Form Routines/Functions"

    ''' <summary>
    ''' Restores the inherit-address check and the window placement saved by FormClosing as
    ''' "Left,Top,Width,Height" (for example "100,50,800,600"); an empty string leaves the designer
    ''' placement, and any error is ignored.
    ''' </summary>
    Private Sub LoadSettings()
        Dim frmSize As String


        Try
            tsmInheritAddressFromPO.Checked = frmChangePOPaymentsInheritAddressFromPO

            frmSize = frmChangePOPaymentsXLocSize
            If frmSize = "" Then Exit Sub

            SetupFormLocSize(Me, frmSize, False)

        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region "Control routines/events"

    '
    'This form uses a modified qcbStatus.SelectedIndexChanged so
    'be careful when working w/ this control because all form functionality
    'should be in the modified routine located in this form's
    'code-behind file.
    '

    Private Sub qcbUseTax_SelectedIndexChanged(sender As Object, e As EventArgs) Handles qcbUseTax.SelectedIndexChanged


        ' A new use-tax choice marks the form dirty and recomputes the use-tax label from the
        ' current status, flag and payment.
        SetDirtyFlag()

        DisplayUseTaxAmount()


    End Sub

    ''' <summary>
    ''' One-shot focus step started by Shown, by a failed save and by Save and Stay. The status
    ''' message is read before focus moves, because focusing a control can raise validation that
    ''' changes the status bar; it is shown again at the end of the Else branch.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Dim statusMessage As String = ""

        If _SSManager IsNot Nothing Then statusMessage = _SSManager.getStatusMessage

        ' _CtlToSelect is Nothing after Save and Stay, so focus is chosen by mode instead; this
        ' branch exits without redisplaying the status message.
        If _CtlToSelect Is Nothing Then
            If Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.dfmAdd Then
                'To resolve the ssMgr filled issue
                If _PrefSamePOLineAfterSave Then
                    ' With the same-PO-line preference the user stays on the payment type for
                    ' another payment of this line; without it focus goes to the next-PO box.
                    If qcbStatus.CanSelect Then qcbStatus.Focus()
                Else
                    If tstNextPO.CanSelect Then tstNextPO.Focus()
                End If

            ElseIf Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.dfmChange Then
                ' In change mode the tool strip gets focus first and then the Exit button is
                ' selected inside it.
                If tsbExit.CanSelect Then
                    'Change focus to Status dropdown for working screens
                    'Exit for Inspect Screens
                    tsPOPayments.Focus()
                    tsbExit.Select()
                End If
            End If
            Exit Sub
        Else
            Try

                Dim objTest As Object = _CtlToSelect

                ' The types are compared exactly with GetType, so a class derived from
                ' TELTANORComboBox or TELTANORDateTimePicker2 falls to the last branch and is only
                ' selected.
                If _CtlToSelect.GetType() Is GetType(TELTANORComboBox) Then

                    FocusComboBox(TryCast(_CtlToSelect, TELTANORComboBox), True)
                ElseIf _CtlToSelect.GetType() Is GetType(TELTANORDateTimePicker2) Then

                    'SelectNextControl causes the (quick) date picker to show up wrong. I don't like it, and if some validation code gets added 
                    'to it sometime in the future the validation will happen twice.
                    Me.SelectNextControl(_CtlToSelect, False, False, True, False)
                Else

                    _CtlToSelect.Select()
                End If
            Catch ex As Exception

            End Try

            ' Redisplays the message read at the start, after the focus change above.
            DisplayStatus(statusMessage)

        End If
    End Sub

    Private Sub frmChangePOPaymentX_MouseEnter(sender As Object, e As EventArgs) Handles Me.MouseEnter

        Me.Focus()

    End Sub

    Private Sub qtbDescription_TextChanged(sender As Object, e As EventArgs) Handles qtbDescription.TextChanged

        SetDirtyFlag()

    End Sub
    ''' <summary>
    ''' Leaving the description records it as the reused description, except in inspect mode and
    ''' while the form is closing.
    ''' </summary>
    Private Sub qtbDescription_Validating(sender As Object, e As CancelEventArgs) Handles qtbDescription.Validating
        If Not _FormClosing Then
            'Bypass save everything else is done here (it's statusbar primarily)
            If Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.dfmInspect Then
            Else
                ChangeReuseValues(ReuseChoices.InvoiceDescription)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Leaving the invoice date records it as the reused date, except in inspect mode and while the
    ''' form is closing.
    ''' </summary>
    Private Sub qdpInvoiceDate_Validating(sender As Object, e As CancelEventArgs) Handles qdpInvoiceDate.Validating
        If Not _FormClosing Then
            'Bypass save everything else is done here (it's statusbar primarily)
            If Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.dfmInspect Then
            Else
                ChangeReuseValues(ReuseChoices.InvoiceDate)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Also fires for dates assigned by code; ChangeReuseValues ignores those made before
    ''' _FormLoaded is set, so Load's own assignment is not recorded.
    ''' </summary>
    Private Sub qdpInvoiceDate_ValueChanged(sender As Object, e As EventArgs) Handles qdpInvoiceDate.ValueChanged
        SetDirtyFlag()
        'call it here to clear out the reuse invoice date at the time user leave the date field
        ChangeReuseValues(ReuseChoices.InvoiceDate)
    End Sub

    ''' <summary>
    ''' Closing the batch list re-evaluates the due-date field, marks the form dirty and records the
    ''' batch as the reused batch.
    ''' </summary>
    Private Sub qcbBatchNumber_DropDownClosed(sender As Object, e As EventArgs) Handles qcbBatchNumber.DropDownClosed

        EnableDueDateByBatch()
        SetDirtyFlag()
        'call it here to clear out the reuse batch at the time user hit tab key
        ChangeReuseValues(ReuseChoices.Batch)

    End Sub
    ''' <summary>
    ''' Called directly (with Nothing as sender) from Load, RefreshData and batch validation as well
    ''' as by the combo; it only re-evaluates the due date and marks the form dirty, and any error
    ''' is ignored so those callers continue.
    ''' </summary>
    Private Sub qcbBatchNumber_SelectedIndexChanged(sender As Object, e As EventArgs) Handles qcbBatchNumber.SelectedIndexChanged
        Try
            EnableDueDateByBatch()
            SetDirtyFlag()
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' A batch typed but not picked: the digits of its first four characters, padded to four, are
    ''' looked up in the list; an unknown number clears the text and is reported.
    ''' </summary>
    Private Sub qcbBatchNumber_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles qcbBatchNumber.Validating
        ' Validation is skipped while the form is closing, so closing is never held up by batch
        ' lookup.
        If _FormClosing Then Exit Sub
        DisplayStatus("")
        If qcbBatchNumber.SelectedIndex < 0 Then
            ' Example: typed text "12A4 Misc" gives "12A4", whose digits "124" are padded to
            ' "0124" and looked up; text with no digits in its first four characters leaves
            ' newTest empty, IsNumeric fails and nothing is looked up.
            Dim vTest = Mid(qcbBatchNumber.Text, 1, 4).Trim
            If vTest = "" Then Exit Sub
            Dim newTest As String = ""
            For lPos As Integer = 1 To vTest.Length
                If IsNumeric(Mid(vTest, lPos, 1)) Then newTest &= Mid(vTest, lPos, 1)
            Next
            If IsNumeric(newTest) Then
                newTest = newTest.PadLeft(4, "0"c)
                qcbBatchNumber.SelectItemByString(newTest, True, True, -1)
                qcbBatchNumber_SelectedIndexChanged(Nothing, New EventArgs)
                ' An unknown padded number leaves no selection, so the typed text is cleared and
                ' the number shown in the status bar.
                If qcbBatchNumber.SelectedIndex = -1 Then
                    qcbBatchNumber.Text = String.Empty
                    DisplayStatus("Batch " & newTest & " not found")
                End If
            End If
        End If
        ' Runs for every outcome above, so the due-date field always matches whatever batch is
        ' selected afterwards.
        EnableDueDateByBatch()
    End Sub

    ''' <summary>
    ''' Shows the use tax of the payment for the chosen status and use-tax flag; $0.00 when no
    ''' flag is chosen or the computation fails.
    ''' </summary>
    Private Sub DisplayUseTaxAmount()
        ' uamount starts at zero, so an exit from the Try or an exception leaves it at zero for
        ' the label.
        Dim uamount As Double
        Try
            Dim ostatus As Object = GetSelectedListItemTag(qcbStatus)
            Dim oflag As Object = GetSelectedListItemTag(qcbUseTax)
            If oflag Is Nothing Then Exit Try
            Dim paymt = New POManager.POPaymentRecord
            ' The payment fields are set on a local copy of the record value and written back to
            ' paymt.Value before ComputeUTax reads the record.
            Dim paymtValue As TELTANORSystem.Databases.GLDSYS.PO_PAYMENT = paymt.Value
            paymtValue.Amount = ExtractNumericAmountFromDollarAmount(qtbPayment.Text)
            paymtValue.Flag = oflag.ToString
            paymtValue.Status = If(ostatus Is Nothing, "", ostatus.ToString)
            paymt.Value = paymtValue
            ComputeUTax(paymt)
            uamount = paymt.Value.UAmount
        Catch
        End Try
        ' Formatted with the current culture's currency format.
        qlUseTaxAmount.Text = uamount.ToString("C")
    End Sub

    ''' <summary>
    ''' Formats the liquidation or payment box as dollars when it is left. With status P
    ''' and no liquidation, leaving the payment fills the liquidation from it, capped at
    ''' CurrBalance. An empty liquidation or payment stays blank unless its fill-out flag is set.
    ''' </summary>
    Private Sub ValidateNumericFields(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qtbPayment.Validating, qtbLiquidate.Validating
        ' Handles leaving the payment and liquidation boxes and is also called directly from
        ' qcbStatus_SelectedIndexChanged; a sender that is not a TELTANORTextBox is ignored.
        Dim qtbCurr As TELTANORTextBox = TryCast(sender, TELTANORTextBox)
        If qtbCurr Is Nothing Then Exit Sub
        ' The discount is a percent and stays a plain number (FormatNumericFields passes it too).
        If qtbCurr Is qtbDiscount Then Exit Sub
        Dim s As String
        Dim num As Double = 0
        Dim statusTag As Object = GetSelectedListItemTag(qcbStatus)
        ' Example: status P, empty liquidation, payment "$1,500.00" and CurrBalance 1200 give
        ' liquidation "$1,200.00"; a payment of 800 would give "$800.00". A payment of zero or
        ' less leaves the liquidation empty.
        If (qtbCurr.Name = qtbLiquidate.Name Or qtbCurr.Name = qtbPayment.Name) AndAlso String.IsNullOrEmpty(qtbLiquidate.Text) Then
            If Not String.IsNullOrEmpty(qtbPayment.Text) AndAlso statusTag IsNot Nothing AndAlso statusTag.ToString = "P" Then
                num = ExtractNumericAmountFromDollarAmount(qtbPayment.Text)
                If num > 0 Then
                    qtbLiquidate.Text = "$" & FormatNumericString(Math.Min(num, CurrBalance), "#,##0.00")
                    _fillOutLiq = False
                End If
            End If
        End If
        ' _fillOutLiq and _fillOutAmt each force one pass that turns an empty box into "$0.00";
        ' without them an empty box is left blank. Validating any box other than the liquidation
        ' also resets _fillOutLiq, and any box other than the payment resets _fillOutAmt.
        If qtbCurr.Name = qtbLiquidate.Name AndAlso Not _fillOutLiq Then
            If String.IsNullOrEmpty(qtbCurr.Text) Then Exit Sub
        Else
            _fillOutLiq = False
        End If
        If qtbCurr.Name = qtbPayment.Name AndAlso Not _fillOutAmt Then
            If String.IsNullOrEmpty(qtbCurr.Text) Then Exit Sub
        Else
            _fillOutAmt = False
        End If
        s = qtbCurr.Text
        num = 0
        ' If the dollar parser yields zero, a plain Double parse is tried; if both fail the box
        ' becomes "$0.00". Example: "1234.5" becomes "$1,234.50".
        If Not String.IsNullOrEmpty(s) Then num = ExtractNumericAmountFromDollarAmount(s)
        If num = 0 Then Double.TryParse(s, num)
        qtbCurr.Text = "$" & FormatNumericString(num, "#,##0.00")
    End Sub

    ''' <summary>
    ''' Committing a batch choice (including clearing it) re-evaluates the due date, marks the form
    ''' dirty and records the reused batch.
    ''' </summary>
    Private Sub qcbBatchNumber_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles qcbBatchNumber.SelectionChangeCommitted
        EnableDueDateByBatch()
        SetDirtyFlag()
        'call it here to clear out the reuse batch at the time user clear the datafield
        ChangeReuseValues(ReuseChoices.Batch)


    End Sub

    ''' <summary>
    ''' Outside inspect mode the due date first becomes disabled, read-only and out of the tab
    ''' order, and is reopened only when the batch environment is not Disbursement and the selected
    ''' batch's metadata has BatchType "X"; inspect mode leaves the field untouched.
    ''' </summary>
    Private Sub EnableDueDateByBatch()
        If Mode <> TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.dfmInspect Then
            qdpPaymentDue.Enabled = False
            qdpPaymentDue.Editable = False
            qdpPaymentDue.DateTextBox.TabStop = False
            If _currBatchEnvironment.BatchType <> TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.BatchType.Disbursement Then
                With qcbBatchNumber
                    If .SelectedItem IsNot Nothing Then

                        If TypeOf .SelectedItem Is TELTANORListItem Then
                            'to be sure that pressing enter on a blank field doesn't blow chunks
                            Dim itemData As GlobalServerCalls.BatchMetaData = TryCast(TryCast(.SelectedItem, TELTANORListItem).ListItemTag, GlobalServerCalls.BatchMetaData)
                            ' A selection without BatchMetaData in its tag keeps the due date
                            ' closed.
                            If itemData IsNot Nothing Then
                                qdpPaymentDue.Enabled = (itemData.BatchType = "X")
                                qdpPaymentDue.Editable = (itemData.BatchType = "X")
                                qdpPaymentDue.DateTextBox.TabStop = (itemData.BatchType = "X")
                            End If
                        End If
                    End If
                End With
            End If
        End If

    End Sub

    ''' <summary>
    ''' Forwards only the control for the chosen value to the module routine, passing Nothing for
    ''' the others; calls before load completes and in inspect mode are ignored, as is any
    ''' ReuseChoices value not listed.
    ''' </summary>
    Private Sub ChangeReuseValues(ByVal reuseWhat As ReuseChoices)
        If _FormLoaded = False Then Exit Sub
        If Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.dfmInspect Then Exit Sub
        If reuseWhat = ReuseChoices.All Then
            modGlobal.ChangeReuseValues(reuseWhat, qcbBatchNumber, qdpInvoiceDate, qtbDescription)
        ElseIf reuseWhat = ReuseChoices.Batch Then
            modGlobal.ChangeReuseValues(reuseWhat, qcbBatchNumber, Nothing, Nothing)
        ElseIf reuseWhat = ReuseChoices.InvoiceDate Then
            modGlobal.ChangeReuseValues(reuseWhat, Nothing, qdpInvoiceDate, Nothing)
        ElseIf reuseWhat = ReuseChoices.InvoiceDescription Then
            modGlobal.ChangeReuseValues(reuseWhat, Nothing, Nothing, qtbDescription)
        End If
    End Sub

    Private Sub qdpPaymentDue_ValueChanged(sender As Object, e As EventArgs) Handles qdpPaymentDue.ValueChanged

        SetDirtyFlag()

    End Sub

    Private Sub qtbLiquidate_TextChanged(sender As Object, e As EventArgs) Handles qtbLiquidate.TextChanged

        SetDirtyFlag()

    End Sub
    ''' <summary>
    ''' Changing the payment marks the form dirty and recomputes the discount and net labels.
    ''' </summary>
    Private Sub qtbPayment_TextChanged(sender As Object, e As EventArgs) Handles qtbPayment.TextChanged

        SetDirtyFlag()

        DisplayDiscNet()

    End Sub
    Private Sub qcb1099_SelectedIndexChanged(sender As Object, e As EventArgs) Handles qcb1099.SelectedIndexChanged
        SetDirtyFlag()
    End Sub
    Private Sub QchkSeparateCheck_CheckedChanged(sender As Object, e As EventArgs) Handles qchkSeparateCheck.CheckedChanged
        SetDirtyFlag()
    End Sub
    ''' <summary>
    ''' No direct SetDirtyFlag here: DisplayDiscNet calls it outside inspect mode.
    ''' </summary>
    Private Sub qtbDiscount_TextChanged(sender As Object, e As EventArgs) Handles qtbDiscount.TextChanged

        DisplayDiscNet()

    End Sub
    ''' <summary>
    ''' Reads the discount percent and the payment (with "$" removed) and shows the discount and net
    ''' amounts; unparsable text counts as zero, and outside inspect mode it ends by marking the
    ''' form dirty, even when called from Load.
    ''' </summary>
    Private Sub DisplayDiscNet()
        'Show the net payment in red on the face of the screen
        'while the user is adding a new payment.
        Dim Liq As Decimal
        Dim Amt As Decimal
        Dim Disc As Decimal
        Try

            Decimal.TryParse(qtbDiscount.Text, Disc)
            Decimal.TryParse(Replace(qtbPayment.Text, "$", ""), Amt)

            If qcbDiscountFlag.Checked = True Then
                If Disc = 0 Then
                    'User has not entered a discount yet...
                    qlDiscountAmount.Text = ""              'Make the Discount = 0 until 
                    qlNetAmount.Text = qtbPayment.Text      'changed by user...
                End If

                ' Example: payment "$1,000.00" and discount 2 give 1000 * 0.02 = 20.00, shown as
                ' "$20.00", and a net of "$980.00"; the thousands separator is accepted by
                ' Decimal.TryParse's default number style.
                Liq = Math.Round(Amt * (Disc / 100), 2)             'Calculate the Discount amount...
                qlDiscountAmount.Text = FormatNumericString(Liq, "$#,##0.00")
                qlNetAmount.Text = FormatNumericString(Amt - Liq, "$#,##0.00")      'Net the Payment amount an liquidate amount 
            Else

                ' With the discount unchecked the net is the payment text as typed.
                qlDiscountAmount.Text = ""              'User has checked NOT to discount the invoice
                qlNetAmount.Text = qtbPayment.Text      'Net = Payment

            End If
        Catch ex As Exception

        End Try
        If Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.dfmInspect = False Then SetDirtyFlag()


    End Sub

#End Region

#Region "Display (populate and manipulate) new data"

    ''' <summary>
    ''' Recomputes the balance, the payment actions and the maximum liquidation; in change mode it
    ''' then decides whether the amount fields are locked, and in add mode it reapplies the reuse
    ''' preferences.
    ''' </summary>
    Public Sub RefreshData()
        'This sub is called from the external form (if any) within which this form is embedded,
        'when the active row on the external form changes.
        Try
            DisplayCurrentBalance()

            PopulatePaymentActions()


            'Find out how much we can liquidate against this invoice
            _maxliq = MaxLiquidatable()
            qlMaxLiq.Text = "Max liquidatable=" & Format$(_maxliq, "$#,##0.00")


            If Mode() = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.dfmChange Then
                ' Example: with three payments, index 2 (the last) stays editable; index 0 is
                ' locked when AllowLastItemChangeOnly is set, otherwise only when LaterPaymentPaid
                ' returns True.
                If CurrTransactionLineIdx = CurrPOPaymentRecords.POPayments.Length - 1 Then
                    AlwaysDisablePaymentFields = False
                Else
                    If AllowLastItemChangeOnly Then
                        AlwaysDisablePaymentFields = True
                    Else


                        AlwaysDisablePaymentFields = LaterPaymentPaid()

                    End If
                End If

                ResetAmountsInChangeMode = ResetAmountsInChangeMode

                qcbStatus.Editable = Not AlwaysDisablePaymentFields


                ' Liquidation is editable only once a payment type is chosen, the liquidation is
                ' not fixed by _cannotChangeLiq and the fields are not locked; the payment needs
                ' only the first and last of these.
                qtbLiquidate.Editable = qcbStatus.SelectedIndex >= 0 AndAlso Not _cannotChangeLiq AndAlso Not AlwaysDisablePaymentFields 'Need to disable this for the installment payments and discount payments
                qtbPayment.Editable = qcbStatus.SelectedIndex >= 0 AndAlso Not AlwaysDisablePaymentFields 'Need to disable this for the installment payments and discount payments

                qcbUseTax.Editable = Not AlwaysDisablePaymentFields

                qtbDiscount.Editable = Not AlwaysDisablePaymentFields
                qcbDiscountFlag.Editable = Not AlwaysDisablePaymentFields

            ElseIf Mode() = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.dfmAdd Then

                ' Unlike Load, add-mode refresh clears the batch and the description when their
                ' reuse preferences are off, so nothing carries over from the previous payment.
                If _PrefReuseBatch Then

                    SelectItemByString(qcbBatchNumber, ReuseBatch, True, True, -1)
                Else
                    qcbBatchNumber.SelectedIndex = -1
                End If
                ' Called directly so the due-date field follows the batch selection whichever
                ' branch ran.
                qcbBatchNumber_SelectedIndexChanged(Nothing, New System.EventArgs)

                If _PrefReuseInvoiceDescription Then
                    If qtbDescription.Text.Trim = "" Then qtbDescription.Text = ReuseInvoice
                Else
                    qtbDescription.Clear()
                End If
                If _PrefReuseInvoiceDate Then
                    If isZeroDate(ReuseInvoiceDate) Then
                        qdpInvoiceDate.Value = CurrSoftwareDate
                    Else
                        qdpInvoiceDate.Value = ReuseInvoiceDate
                    End If
                Else
                    qdpInvoiceDate.Value = CurrSoftwareDate
                End If

            End If

        Catch ex As Exception

        End Try

    End Sub

#End Region

    Private Sub tsbSaveAllAndReturn_Click(sender As Object, e As EventArgs) Handles tsbSaveAllAndReturn.Click, SaveAllAndReturnMenuItem.Click
        SaveAllAndReturn()
    End Sub

    ''' <summary>
    ''' With _SaveEnabled False nothing is saved; outside inspect mode a missing payment type is
    ''' reported. Otherwise saving is blocked for the duration of SaveData; success clears the dirty
    ''' flag and sets _FormClosing, which stops the close prompt and the validation handlers, before
    ''' closing; failure reopens saving and restarts Timer1 to restore focus and the status message.
    ''' </summary>
    Private Sub SaveAllAndReturn()

        If _SaveEnabled = False Then
            If _mode <> TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.dfmInspect Then
                If qcbStatus.SelectedIndex < 0 Then
                    DisplayStatus("Please select a payment type")
                    Exit Sub
                End If
            End If
        Else
            'stop doing the timer tick from firing
            _SaveEnabled = False
            If SaveData() Then
                ClearDirtyFlag()
                DisplayStatus("")
                _FormClosing = True
                ' Set only on this path, after a successful save and just before Close.
                frmChangePOPaymentsXClosingWithSaveALL = True
                Me.Close()
            Else
                _SaveEnabled = True
                Timer1.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' The line goes into the payments form's list (SaveData) and this form closes; the payments form
    ''' shows it as not yet saved until its own Save.
    ''' </summary>
    Private Sub tsbSaveandReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSaveandReturn.Click, SaveAndReturnMenuItem.Click
        ' Unlike SaveAllAndReturn this saves whenever a payment type is chosen (or in inspect
        ' mode), whatever _SaveEnabled holds, and leaves the Save-All flag False.
        If _mode <> TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.dfmInspect AndAlso qcbStatus.SelectedIndex < 0 Then
            DisplayStatus("Please select a payment type")
            Exit Sub
        End If
        _SaveEnabled = False
        If SaveData() Then
            ClearDirtyFlag()
            DisplayStatus("")
            _FormClosing = True
            Me.Close()
        Else
            _SaveEnabled = True
            Timer1.Enabled = True
        End If
    End Sub

    Private Sub SaveAndReturnMenuItem_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles SaveAndReturnMenuItem.DoubleClick
    End Sub

    ''' <summary>
    ''' The line goes into the payments form's list and the payments form saves it to the server at once; in add
    ''' mode this form then stays open, cleared for the next payment of the same line.
    ''' </summary>
    Private Sub tsbSaveandStay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSaveandStay.Click, SaveAndStayMenuItem.Click
        ' Runs when saving is enabled or when called from the F9 key, whose _F9 flag lets the save
        ' through; otherwise only a missing payment type is reported.
        If Not (_F9 OrElse _SaveEnabled) Then
            If qcbStatus.SelectedIndex < 0 Then DisplayStatus("Please select a payment type")
            Exit Sub
        End If
        _SaveEnabled = False
        If SaveData() Then
            Dim f As frmPOPaymentsX = TryCast(CallingForm, frmPOPaymentsX)
            If f IsNot Nothing Then
                ' The payments form is told to stay in add mode only while its own SaveData runs;
                ' the flag is reset afterwards, including when that save throws, because the
                ' exception is caught here.
                f._StayInAddMode = (Mode = DATA_FORM_MODE.ADD_MODE)
                Try
                    If f.SaveData() Then
                        DisplayStatus("Payment Saved")
                        ' The payments form re-reads its payments after a save; this form follows its list.
                        CurrPOPaymentRecords = f.CurrPOPaymentRecords
                        CurrBalance = f.CurrBalance
                        DisplayCurrentBalance()
                    Else
                        DisplayStatus("Save failed")
                    End If
                Catch ex As Exception
                End Try
                f._StayInAddMode = False
            End If
            ClearDirtyFlag()
            ' With no control to select, Timer1's next tick chooses focus by mode (status combo or
            ' next-PO box in add mode).
            _CtlToSelect = Nothing
            If Mode = DATA_FORM_MODE.ADD_MODE Then
                ' In add mode a fresh record and line index -1 start the next payment, the amounts
                ' are emptied and the payment actions reloaded.
                NewPOPaymentRecord = New POManager.POPaymentRecord
                _currTransactionLineIdx = -1
                qtbLiquidate.Clear()
                qtbPayment.Clear()
                PopulatePaymentActions()
            End If
            ClearDirtyFlag()
            ' Saving stays enabled only if the payment type still has a selection after
            ' PopulatePaymentActions.
            _SaveEnabled = qcbStatus.SelectedIndex >= 0
        Else
            _SaveEnabled = True
        End If
        ' Restarted after success and failure alike, so focus and the status message are refreshed
        ' either way.
        Timer1.Enabled = True
    End Sub

    ''' <summary>Saves as Save All and Return does, the payments form staying in add mode, then it opens the add screen of its next account line.</summary>
    Private Sub tsbSaveAndNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSaveAndNext.Click, tsmSaveAndNext.Click
        Dim f As frmPOPaymentsX = TryCast(CallingForm, frmPOPaymentsX)
        ' The payments form stays in add mode only when adding and another account line follows.
        If f IsNot Nothing Then f._StayInAddMode = (Mode = DATA_FORM_MODE.ADD_MODE AndAlso Not f.LastAccountLine)
        SaveAllAndReturn()
        If f IsNot Nothing Then f._StayInAddMode = False
        ' _FormClosing becomes True only when SaveAllAndReturn saved and closed, so the next line
        ' is opened only after a successful save. Example: CurrAccountLineNumber 2 becomes 3
        ' before SelectNextLine.
        If _FormClosing AndAlso f IsNot Nothing AndAlso Not f.LastAccountLine Then
            f.CurrAccountLineNumber += 1
            f.SelectNextLine()
        End If
    End Sub

    Private Sub ExitMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitMenuItem.Click, tsbExit.Click
        Me.Close()
    End Sub

    Private Sub OverridePWMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OverridePWMenuItem.Click
        ValidateOverride(True)
    End Sub

    Private Sub tsbPrintScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintScreen.Click, PrintScreenMenuItem.Click
        PrintForm(Me)
    End Sub

    ''' <summary>
    ''' Reloads the open batches and refills the batch list.
    ''' </summary>
    Private Sub qcbBatchRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qcbBatchRefresh.Click
        GetAllOpenBatches()
        PopulateBatchesDropDown()
    End Sub

    ''' <summary>
    ''' Runs after the Validating handler has formatted the payment, so use tax and net are computed
    ''' from the formatted amount.
    ''' </summary>
    Private Sub qtbPayment_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qtbPayment.Validated
        DisplayUseTaxAmount()
        DisplayDiscNet()
    End Sub

    ''' <summary>
    ''' The payment type decides the amounts: C liquidates the most it may with no payment, F liquidates the most
    ''' it may against the payment, any other type leaves both to the user. Choosing a type allows the save.
    ''' </summary>
    Private Sub qcbStatus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qcbStatus.SelectedIndexChanged
        DisplayUseTaxAmount()
        ' In view mode or with no type selected only the use-tax label is refreshed; amounts and
        ' saving are left alone.
        If Mode = DATA_FORM_MODE.VIEW_RECORD_MODE OrElse qcbStatus.SelectedIndex < 0 Then Exit Sub
        Dim s As String = CStr(qcbStatus.ListItemTag(qcbStatus.SelectedIndex))
        SetDirtyFlag()
        _SaveEnabled = True
        qtbPayment.Enabled = True
        qtbLiquidate.Enabled = True
        Try
            ' Shown data keeps its amounts; only a type the user picks refills them.
            If Not _displayingData Then qtbLiquidate.Text = ""
            _maxliq = MaxLiquidatable()
            qlMaxLiq.Text = "Max Liquidatable = " & Format(_maxliq, "$#,##0.00")
            If s = "C" Then
                qtbLiquidate.Editable = False
                qtbPayment.Editable = False
                If Not _displayingData Then
                    ' Example: _maxliq 250 sets the liquidation to "$250.00"; the payment is set
                    ' to "0" and, with _fillOutAmt forced on for one call, formatted to "$0.00".
                    qtbLiquidate.Text = Format(_maxliq, "$#,##0.00")
                    qtbPayment.Text = "0"
                    _fillOutAmt = True
                    ValidateNumericFields(qtbPayment, New System.ComponentModel.CancelEventArgs)
                    _fillOutAmt = False
                End If
            ElseIf s = "F" Then
                qtbLiquidate.Editable = False
                ' F locks the liquidation at the maximum but keeps the payment editable unless the
                ' payment fields are locked.
                If Not _displayingData Then qtbLiquidate.Text = Format(_maxliq, "$#,##0.00")
                qtbPayment.Editable = Not AlwaysDisablePaymentFields
            Else
                qtbLiquidate.Editable = Not _cannotChangeLiq AndAlso Not AlwaysDisablePaymentFields
                qtbPayment.Editable = Not AlwaysDisablePaymentFields
            End If
            ' A reversal (R) is never batched.
            If CurrBatchEnvironment IsNot Nothing AndAlso CurrBatchEnvironment.BatchType <> GlobalServerCalls.BatchTypeEnum.None Then
                If s = "R" Then
                    qcbBatchNumber.SelectedIndex = -1
                    qcbBatchNumber.Editable = False
                Else
                    ' Any type other than R reopens the batch choice when the environment uses
                    ' batches.
                    qcbBatchNumber.Editable = True
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Unchecking locks the discount and sets it to "0", which also raises its TextChanged; the
    ''' explicit DisplayDiscNet then refreshes the labels for the checked case as well.
    ''' </summary>
    Private Sub qcbDiscountFlag_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qcbDiscountFlag.CheckedChanged
        If qcbDiscountFlag.Checked Then
            qtbDiscount.Editable = True
        Else
            qtbDiscount.Editable = False
            qtbDiscount.Text = "0"
        End If
        DisplayDiscNet()
        SetDirtyFlag()
    End Sub

    ''' <summary>
    ''' Without a vendor the remit name is cleared before the ignore flag is checked; while
    ''' _ignoreVendorAddressNoComboChange is set, selection changes leave the remit name and dirty
    ''' flag untouched.
    ''' </summary>
    Private Sub qcbVendorAddress_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qcbVendorAddress.SelectedIndexChanged
        If CurrVendorRecord Is Nothing Then
            qtbRemitName.Clear()
            Return
        End If
        If _ignoreVendorAddressNoComboChange Then Return
        If qcbVendorAddress.SelectedIndex < 0 Then
            qtbRemitName.Clear()
            Return
        End If
        ' The address key is the first space-separated word of the list text; for example "02 Main
        ' office" passes "02".
        qtbRemitName.Text = modGlobal.ResolvedRemitNameAndAddress(CurrVendorRecord.Value, CurrVendorAddtlAddresses, Split(qcbVendorAddress.Text, " ")(0), False, True)
        SetDirtyFlag()
    End Sub

    Private Sub frmChangePOPaymentX_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                ' F2 is Save All and Return, F9 is Save and Stay; a second press during the save is ignored.
                If Not _F2 Then
                    _F2 = True
                    SaveAllAndReturn()
                    _F2 = False
                End If
            Case Keys.F9
                If Not _F9 Then
                    _F9 = True
                    tsbSaveandStay_Click(sender, e)
                    _F9 = False
                End If
            ' The numeric-keypad plus key goes to the shared HandleFormKeyDown routine.
            Case Keys.Add
                HandleFormKeyDown(sender, e)
        End Select
    End Sub

    Private Sub frmChangePOPaymentX_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Unsaved entries are confirmed unless a save is closing the form.
        If IsDirty AndAlso Not _FormClosing AndAlso Mode <> DATA_FORM_MODE.VIEW_RECORD_MODE AndAlso Not ConfirmClose("PO Payment (PO)") Then
            ' Cancelling the close also resets _SkipValidation so validation runs again on the
            ' still-open form.
            _SkipValidation = False
            e.Cancel = True
            Exit Sub
        End If
        ' Marked as closing before DataFormClosing is raised to listeners.
        _FormIsClosing = True
        RaiseEvent DataFormClosing(sender, e)
        ' Placement is saved only in the Normal state, so minimized or maximized bounds are not
        ' restored by LoadSettings.
        If Me.WindowState = FormWindowState.Normal Then
            frmChangePOPaymentsXLocSize = Me.Left.ToString & "," & Me.Top.ToString & "," & Me.Width.ToString & "," & Me.Height.ToString
        End If
    End Sub

    ''' <summary>
    ''' Closes the wait form if still open (errors ignored), raises DataFormClosed and updates the
    ''' window menu.
    ''' </summary>
    Private Sub frmChangePOPaymentX_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            frmWait.Close()
        Catch ex As Exception
        End Try
        RaiseEvent DataFormClosed(sender, e)
        WindowMenu_Add(Me, "")
    End Sub

    ''' <summary>
    ''' Forwards to the calling form's quick-view button for its current PO; the calling form must
    ''' be a frmPOPaymentsX.
    ''' </summary>
    Private Sub POQuickViewCurrent_Click(sender As Object, e As EventArgs) Handles tsbPOQuickViewCurrent.Click, tsmPOQuickViewCurrent.Click
        'Just to know the current PO

        If CallingForm Is Nothing = False Then
            TryCast(CallingForm, frmPOPaymentsX).tsbPOQuickViewCurrent.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Simulates Enter in the next-PO box, so the Get button follows the same path as typing a
    ''' number and pressing Enter.
    ''' </summary>
    Private Sub NextPOGet_Click(sender As Object, e As EventArgs) Handles tsbNextPOGet.Click, tsmNextPOGet.Click
        Dim ea As KeyPressEventArgs = New KeyPressEventArgs(Chr(13))
        tstNextPOLine_KeyPress(Nothing, ea)
    End Sub

#Region "Keyentry"
    ''' <summary>
    ''' A numeric PO is selected for overtyping; placeholder text such as "&lt;Enter PO#&gt;" is
    ''' cleared.
    ''' </summary>
    Private Sub tstNextPO_Enter(sender As Object, e As EventArgs) Handles tstNextPO.Enter

        With tstNextPO
            If IsNumeric(.Text) Then
                .SelectAll()
            Else
                .Text = ""
            End If
        End With

    End Sub
    ''' <summary>
    ''' A numeric line is selected for overtyping; placeholder text such as "&lt;Line&gt;" is
    ''' cleared.
    ''' </summary>
    Private Sub tstNextPOLine_Enter(sender As Object, e As EventArgs) Handles tstNextPOLine.Enter

        With tstNextPOLine
            If IsNumeric(.Text) Then
                .SelectAll()
            Else

                .Text = ""
            End If
        End With

    End Sub

    ''' <summary>
    ''' Shared by the PO and line boxes. Digits, Tab and Backspace pass to the box, other keys are
    ''' swallowed, and only Enter goes on; in add mode with a numeric PO it hands both numbers to
    ''' the calling form and may start a quick payment.
    ''' </summary>
    Private Sub tstNextPOLine_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tstNextPO.KeyPress, tstNextPOLine.KeyPress

        ' Blocks reentry while a previous Enter is being processed; the flag is set below and
        ' cleared in Finally.
        If _NextPOGetInProgress Then Exit Sub

        Dim AddMode As Boolean = (Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.dfmAdd)


        Try

            _NextPOGetInProgress = True

            If Char.IsNumber(e.KeyChar) Then
                Exit Sub
            ElseIf e.KeyChar = vbTab OrElse e.KeyChar = vbCr OrElse e.KeyChar = vbBack Then
                'Continue forward if enters
                If e.KeyChar <> vbCr Then
                    Exit Sub        ' Exception is tabs and backspaces
                End If
            Else

                e.Handled = True
                Exit Sub
            End If

            'Only gets here if ENTER is pressed
            If IsNumeric(tstNextPO.Text) = False Then
                Exit Sub
            End If

            ' Only add mode reaches the hand-off to the calling form.
            If Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.dfmInspect Then Exit Sub
            If Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.dfmChange Then Exit Sub


            If IsDirty Then
                If Not ConfirmClose("PO Payment Entry") Then Exit Sub

            End If
            'Update all calling form's fields here and trigger the
            'nextPO
            Dim str_POline As String
            Dim str_PO As String
            str_POline = tstNextPOLine.Text
            str_PO = tstNextPO.Text
            ' Non-numeric text (such as a placeholder) is passed on as an empty string.
            If IsNumeric(str_PO) = False Then str_PO = ""
            If IsNumeric(str_POline) = False Then str_POline = ""
            If Mode <> TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.dfmAdd Then
                ClearDirtyFlag()
                Me.Hide()
            End If

            If CallingForm Is Nothing = False Then

                ' The calling form receives the numbers and runs its own next-PO key handling with
                ' the same key arguments.
                With TryCast(CallingForm, frmPOPaymentsX)
                    .CurrTransactionLineIdx = -1     'Don't want to change the current selection prematurely
                    .tstNextPO.Text = str_PO
                    .tstNextPOLine.Text = str_POline
                    .TriggertstNextPOLine_KeyPress(sender, e)

                End With

            End If

            ' Marks the Enter key as handled so the box does not process it further.
            e.Handled = True

            If Mode <> TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.dfmAdd Then
                ClearDirtyFlag()
                Me.Close()
            Else

                Try
                    qcbStatus.Focus()
                Catch ex As Exception

                End Try

            End If


            ' AddMode was captured before the calls above, which may change the calling form's
            ' state.
            If AddMode Then
                If IsNumeric(str_POline) = False Then
                    _QuickPayPOLine = 0
                Else
                    _QuickPayPOLine = CInt(str_POline)
                End If

                ' Example: line "41" is rejected with a status message and focus returns to the
                ' line box; a blank line gives 0.
                If _QuickPayPOLine > 40 Then
                    DisplayStatus("Maximum Line # = 40")
                    _QuickPayPOLine = 0
                    tstNextPOLine.Focus()
                    tstNextPOLine.SelectAll()
                    Exit Sub
                End If

                If CallingForm Is Nothing = False Then
                    With TryCast(CallingForm, frmPOPaymentsX)
                        ' With no line number, a quick payment is added only when the calling
                        ' form's grid holds exactly one row whose first cell has a value;
                        ' _QuickPayPO is True only for the duration of AddPayment.
                        If _QuickPayPOLine = 0 Then
                            'Allow line # field to publish PO payment values
                            'in POPayments Grid
                            Application.DoEvents()
                            If .qgPOPayments.RowCount = 1 AndAlso .qgPOPayments.Rows(0).Cells(0).Value IsNot System.DBNull.Value AndAlso .qgPOPayments.Rows(0).Cells(0).Value.ToString() <> "" Then
                                _QuickPayPO = True
                                EntryPoint.POPaymentsXForm.AddPayment()
                                _QuickPayPO = False
                            End If

                        End If
                    End With
                End If

            End If

        Catch ex As Exception
        Finally
            _NextPOGetInProgress = False
        End Try
        'Disable Save and Next button if this is the last record of account line
        If Mode() = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.dfmAdd AndAlso CallingForm Is Nothing = False Then
            If TryCast(CallingForm, frmPOPaymentsX).LastAccountLine Then
                tsbSaveAndNext.Enabled = False : tsmSaveAndNext.Enabled = False
            Else
                tsbSaveAndNext.Enabled = True : tsmSaveAndNext.Enabled = True
            End If
        End If


    End Sub

    ''' <summary>
    ''' A non-numeric PO is replaced by the "&lt;Enter PO#&gt;" placeholder, which the Enter handler
    ''' clears again.
    ''' </summary>
    Private Sub tstNextPO_Leave(sender As Object, e As EventArgs) Handles tstNextPO.Leave

        With tstNextPO
            If IsNumeric(.Text) Then
            Else
                .Text = "<Enter PO#>"
            End If
        End With

    End Sub
    Private Sub tstNextPOLine_Leave(sender As Object, e As EventArgs) Handles tstNextPOLine.Leave

        With tstNextPOLine
            If IsNumeric(.Text) Then
            Else
                .Text = "<Line>"
            End If
        End With

    End Sub
#End Region

    ''' <summary>
    ''' Keeps the Get and Quick View captions and enabled state matched to the PO typed.
    ''' </summary>
    Private Sub tstNextPO_TextChanged(sender As Object, e As EventArgs) Handles tstNextPO.TextChanged

        'Just to enable/disable quickview/get next po
        EnableNextPOButtons()

    End Sub

    ''' <summary>
    ''' Quick view works in every mode, unlike Get. A PO number beyond the Integer range ends the
    ''' method without action.
    ''' </summary>
    Private Sub NextPOQuickView_Click(sender As Object, e As EventArgs) Handles tsbNextPOQuickView.Click, tsmNextPOQuickView.Click

        Dim strNextPO As String = tstNextPO.Text
        Dim strNextPOLine As String = tstNextPOLine.Text
        Dim intNextPOLine As Integer = -1

        If IsNumeric(strNextPO) Then
            Dim intNextPO As Integer
            Try
                intNextPO = CInt(strNextPO)
            Catch ex As OverflowException
                Exit Sub
            End Try
            ' Example: "123" becomes "000123" and is written back into the box.
            strNextPO = GetFixedLengthString(intNextPO, 6, "0"c, False)
            With tstNextPO
                .Text = strNextPO
                .SelectAll()
            End With

            ' Unsaved entries are confirmed before the calling form switches to the viewed PO.
            If IsDirty Then
                If Not ConfirmClose("PO Payment Entry") Then Exit Sub
            End If

            'Update number if is numeric
            If IsNumeric(strNextPOLine) Then
                Integer.TryParse(strNextPOLine, intNextPOLine)
                ' Example: line "5" becomes "05"; a non-numeric line is passed on unchanged.
                strNextPOLine = GetFixedLengthString(strNextPOLine, 2, "0"c, False)
                With tstNextPOLine
                    .Text = strNextPOLine
                    .SelectAll()
                End With

            End If

            If CallingForm Is Nothing = False Then

                'Always trigger parent form's change for current form entered #s by the user
                'so sync these with the one parent form
                With TryCast(CallingForm, frmPOPaymentsX)
                    .tstNextPO.Text = strNextPO
                    .tstNextPOLine.Text = strNextPOLine

                    'And trigger the NextPOLine event (can do quickview here, too)...
                    .tsbNextPOQuickView.PerformClick()
                End With

            End If

        End If

    End Sub

    ''' <summary>
    ''' Get is enabled only in add mode with a numeric PO, and the next-PO boxes and label only in
    ''' add mode; the captions and tooltips include the zero-padded PO, for example "42" gives "Get
    ''' Next PO #000042".
    ''' </summary>
    Private Sub EnableNextPOButtons()

        'Enable/Disable Quickview/Get button
        Dim NextpoIsnumeric As Boolean = IsNumeric(tstNextPO.Text)
        Dim strNextPO As String = GetFixedLengthString(tstNextPO.Text.Trim, 6, "0"c, False)

        tsbNextPOGet.Enabled = (NextpoIsnumeric AndAlso (Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.dfmAdd))

        tsmNextPOGet.Enabled = tsbNextPOGet.Enabled

        tstNextPO.Enabled = (Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.dfmAdd)
        tstNextPOLine.Enabled = (Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.dfmAdd)
        tslNextPO.Enabled = (Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.dfmAdd)

        If NextpoIsnumeric Then
            tsmNextPOGet.Text = "Get Next PO #" & strNextPO
            tsbNextPOGet.ToolTipText = tsmNextPOGet.Text & " [" & tsmNextPOGet.ShortcutKeyDisplayString & "]"
            tsmNextPOQuickView.Text = "Quick View Next PO #" & strNextPO
            tsbNextPOQuickView.ToolTipText = tsmNextPOQuickView.Text & " [" & tsmNextPOQuickView.ShortcutKeyDisplayString & "]"


        Else
            tsmNextPOGet.Text = "Get Next PO"
            tsbNextPOGet.ToolTipText = tsmNextPOGet.Text & " [" & tsmNextPOGet.ShortcutKeyDisplayString & "]"
            tsmNextPOQuickView.Text = "Quick View Next PO"
            tsbNextPOQuickView.ToolTipText = tsmNextPOQuickView.Text & " [" & tsmNextPOQuickView.ShortcutKeyDisplayString & "]"
        End If

    End Sub
    ''' <summary>
    ''' Clicking the label moves focus into the PO box.
    ''' </summary>
    Private Sub tslNextPO_Click(sender As Object, e As EventArgs) Handles tslNextPO.Click

        tstNextPO.Focus()

    End Sub

    ''' <summary>
    ''' The note alternates pale green and yellow for eight ticks, repainting each time through
    ''' DoEvents; on the ninth tick the timer stops, the note is left pale green and the count
    ''' returns to zero for the next showing.
    ''' </summary>
    Private Sub tmrFlashNote_Tick(sender As Object, e As EventArgs) Handles tmrFlashNote.Tick
        If cb = 8 Then
            cb = 0
            tmrFlashNote.Enabled = False
            qlFieldsReversed.BackColor = Color.PaleGreen
            LinkLabel1.BackColor = Color.PaleGreen

        Else
            If cb Mod 2 = 1 Then
                qlFieldsReversed.BackColor = Color.Yellow
                LinkLabel1.BackColor = Color.Yellow
            Else
                qlFieldsReversed.BackColor = Color.PaleGreen
                LinkLabel1.BackColor = Color.PaleGreen
            End If
            Application.DoEvents()
            cb = cb + 1
        End If
    End Sub

    ''' <summary>
    ''' Hides the note, its pictures and the link, and sets _SettingDontShowMsg1 so Shown keeps them
    ''' hidden and does not start the flashing.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        qlFieldsReversed.Visible = False
        picBlue.Visible = False
        picGreen.Visible = False
        LinkLabel1.Visible = False
        qlPicBackground.Visible = False
        _SettingDontShowMsg1 = True
    End Sub
End Class
