' Handles the batch, 1099 flag, payment split and use tax parts of the PO payment invoice form,
' plus its show, close and settings events. Editing the payment box normalizes its text, refreshes
' the use tax label, then spreads the amount over the open grid rows and rebuilds records; the
' discount checkbox runs the same split. A batch is chosen from the dropdown or, on validation,
' rebuilt from digits typed into it. Closing confirms unsaved changes, closes the three quick-view
' windows, saves settings, returns a frmPOPaymentsX caller to display mode and raises
' DataFormClosing.
Imports TELTANORSystem.Core
Imports TELTANORSystem.Databases
Imports TELTANORSystem.GlobalStructures
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.Security
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.Common.GlobalStringConstants
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.Utility
Imports CybeLia.GlobalServerCalls
Imports CybeLia.UserSecurityManager

Partial Public Class frmPOPaymentsInvoice
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region "Module level variables"

    'Current Batch Environment variables 
    Private Shared _CurrBatchEnvironment As BatchEnvironment
    ''' <summary>
    ''' Set True during FormClosing after the quick-view windows are closed and before settings are
    ''' saved.
    ''' </summary>
    Private _FormClosing As Boolean
    ''' <summary>
    ''' Indexed by the grid's colLineNo value; when an entry equals MAX_PAYMENT_LINES, that row is
    ''' forced to status F with its liquidate amount locked to the balance.
    ''' </summary>
    Private _NumPaymentlines As Integer()
#End Region

#Region "Controls"

#End Region

    ''' <summary>
    ''' Paired with the Shown handler, so FormShown is True only while the form is on screen.
    ''' </summary>
    Private Sub frmPOPaymentsInvoice_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        FormShown = False
    End Sub

    Private Sub frmPOPaymentsInvoice_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        FormShown = True
        ' Errors are ignored here so that a failure closing frmWait still lets the form activate.
        On Error Resume Next
        frmWait.Close()
        Activate()
    End Sub

    ''' <summary>
    ''' Selects a deducation batch number dropdown based on the string value of theBatch.
    ''' </summary>
    ''' <param name="theBatch"></param>
    Private Sub SelectBatchNumber(ByVal theBatch As BatchRecord)
        'force the batch number to 4 digits if it isn't already
        Dim selectString As String = GetFixedLengthString(theBatch.Value.No, 4, "0"c, False)

        ' An empty padded number clears the selection instead of searching.
        If String.IsNullOrEmpty(selectString) Then
            qcbBatchNumber.SelectedIndex = -1
            Return
        End If

        With qcbBatchNumber
            ' Items are matched by the BatchNumber of their BatchMetaData tag, not by their
            ' display text; items without such a tag are skipped.
            For lIndex As Integer = 0 To .ListCount - 1
                Dim vBatch As BatchMetaData = TryCast(.ListItemTag(lIndex), BatchMetaData)
                If vBatch IsNot Nothing Then
                    If selectString = vBatch.BatchNumber Then
                        .SelectedIndex = lIndex
                        Return
                    End If
                End If
            Next
            ' No match clears the selection rather than leaving a previous batch selected.
            .SelectedIndex = -1
        End With
    End Sub

    ''' <summary>
    ''' Fills the dropdown for the current batch environment and user year, including 9xxx batches
    ''' only when the user may use them, then widens it and links it to the batch info label.
    ''' </summary>
    Private Sub PopulateBatchesDropDown()
        modGlobal.PopulateBatchesDropDown(qcbBatchNumber, _CurrBatchEnvironment, UserYear, USERSEC_POPYMT.CanUse9xxx, "")
        modGlobal.SetDroppedWidth(qcbBatchNumber, True)
        UcBatchInfoLabel1.SetBatchCombo(qcbBatchNumber, "PO", True)
    End Sub

    ''' <summary>
    ''' Rebuilds the list with a blank first item followed by one item per non-blank character of
    ''' the returned string, each character serving as both text and tag.
    ''' </summary>
    Private Sub Populate1099Flags()
        With qcb1099
            .Clear()
            .AddItem(Space(1), Space(1))
            For Each vChar In GetVendorHoldMessage1099Stuff(String.Empty).ToCharArray
                If Not String.IsNullOrEmpty(Trim(vChar)) Then
                    .AddItem(vChar, CStr(vChar))
                End If
            Next

            ' The default stays blank with no vendor; a vendor flagged "Y" with a non-blank preset
            ' gets the preset, otherwise the vendor's own flag, e.g. "Y" with preset "7" gives
            ' "7", and "N" gives "N".
            Dim default1099Flag = Space(1)
            If (CurrVendorRecord IsNot Nothing) Then
                If (CurrVendorRecord.Value.Ve1099Flag = "Y" AndAlso Not String.IsNullOrEmpty(Trim(CurrVendorRecord.Value.Ve1099Preset))) Then
                    default1099Flag = CurrVendorRecord.Value.Ve1099Preset
                Else
                    default1099Flag = CurrVendorRecord.Value.Ve1099Flag
                End If
            End If

            ' If the default cannot be selected, the blank first item is chosen.
            Try
                modGlobal.SelectItemByTag(qcb1099, default1099Flag)
            Catch ex As Exception
                .SelectedIndex = 0
            End Try
        End With
    End Sub

    ''' <summary>
    ''' NoBatching shows the label and hides the batch combo and refresh button; any other batch
    ''' type does the reverse.
    ''' </summary>
    Private Sub EnforceBatchEnvironment()
        lblBatchEnvironment.Visible = _CurrBatchEnvironment.BatchType = BatchEnvironment.BatchTypes.NoBatching

        qcbBatchNumber.Visible = _CurrBatchEnvironment.BatchType <> BatchEnvironment.BatchTypes.NoBatching
        qcbBatchRefresh.Visible = _CurrBatchEnvironment.BatchType <> BatchEnvironment.BatchTypes.NoBatching
    End Sub

    Private Sub qcbVendorAddress_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles qcbVendorAddress.SelectedIndexChanged
        ' With no vendor loaded the remit text is cleared, even while address changes are being
        ' ignored.
        If CurrVendorRecord Is Nothing Then
            qtbRemitName.Clear()
            Return
        End If

        ' While this flag is set, the remit text is left as it is.
        If _ignoreVendorAddressNoComboChange Then Return

        If qcbVendorAddress.SelectedIndex < 0 Then
            qtbRemitName.Clear()
            Return
        End If

        ' The first space-separated token of the combo text is passed as the address key, e.g. "02
        ' Main St" gives "02"; the form is then marked dirty.
        qtbRemitName.Text = modGlobal.ResolvedRemitNameAndAddress(CurrVendorRecord.Value, CurrVendorAddtlAddresses, Split(qcbVendorAddress.Text, " ")(0), False, True)
        SetDirtyFlag()
    End Sub

    ''' <summary>
    ''' Open batches are reloaded before the dropdown is rebuilt, so the list reflects the current
    ''' batches.
    ''' </summary>
    Private Sub qcbBatchRefresh_Click(sender As Object, e As EventArgs) Handles qcbBatchRefresh.Click
        'Refresh the batches first
        GetAllOpenBatches()
        'and repopulate the dropdown
        PopulateBatchesDropDown()
    End Sub

    Private Sub tsbPrintScreen_Click(sender As Object, e As EventArgs) Handles PrintScreenMenuItem.Click, tsbPrintScreen.Click
        modGlobal.PrintForm(Me)
    End Sub

    Private Sub qtbPayment_Validated(sender As Object, e As EventArgs) Handles qtbPayment.Validated
        If qtbPayment.Text = "" Then
            qtbPayment.Text = "0.00"
        Else
            ' A non-numeric entry becomes 0.00, as a blank entry does, so the split and use
            ' tax always read a number.
            Try
                qtbPayment.Text = CType(qtbPayment.Text, Decimal).ToString("N2")
            Catch ex As Exception
                qtbPayment.Text = "0.00"
            End Try
        End If
        ' Both calls read the normalized payment text, so they run only after it has been
        ' rewritten above.
        DisplayUseTaxAmount()
        SplitPaymentAmount()
    End Sub

    ''' <summary>
    ''' Always returns an empty string; the work is done on the grid cells and through BuildRecords.
    ''' </summary>
    Private Function SplitPaymentAmount() As String
        ' A checked override leaves hand-entered grid values untouched.
        If (qlNetAmount.Text = "") OrElse tsmOverrideValues.Checked Then Return "" 'Don't try and split when loading

        Dim balance As Decimal = 0
        Dim tot_net As Decimal = 0
        Dim payment As Decimal = 0
        Dim rca As Decimal = 0
        Dim row As Integer
        Dim maxrow As Integer = -1
        Dim maxamt As Decimal = 0
        Dim openRows As Integer = 0

        With qgPOPayments
            ' First pass totals balance and original amount over rows whose status is neither C
            ' nor Max, and counts those rows.
            For row = 0 To qgPOPayments.RowCount - 1
                If (qgPOPayments.Item("colStatus", row).Value.ToString = "C") OrElse (qgPOPayments.Item("colStatus", row).Value.ToString = "Max") Then
                    Continue For
                End If
                balance = balance + CDec(qgPOPayments.Item("colBalance", row).Value.ToString)
                tot_net = tot_net + CDec(qgPOPayments.Item("colOrigAmount", row).Value.ToString)
                openRows = openRows + 1
            Next row
            Dim d1 As Decimal
            For row = 0 To qgPOPayments.RowCount - 1
                If (qgPOPayments.Item("colStatus", row).Value.ToString = "C") OrElse (qgPOPayments.Item("colStatus", row).Value.ToString = "Max") Then
                    Continue For
                End If
                ' Each open row's share is weighted by its balance, else by its original amount
                ' when all balances total zero, else split evenly; e.g. balances 100 and 300 with
                ' payment 50 give 12.50 and 37.50, each rounded to cents.
                If balance <> 0 Then
                    d1 = CDec(qgPOPayments.Item("colBalance", row).Value.ToString) / balance
                    rca = CDec((d1 * (CDec(qtbPayment.Text))).ToString("N2"))
                ElseIf tot_net <> 0 Then
                    d1 = CDec(qgPOPayments.Item("colOrigAmount", row).Value.ToString) / tot_net
                    rca = CDec((d1 * (CDec(qtbPayment.Text))).ToString("N2"))
                Else
                    ' The even split is reached only for an open row, so openRows is at least one
                    ' here.
                    d1 = CDec(qtbPayment.Text) / openRows
                    rca = CDec(d1.ToString("N2"))
                End If
                payment = payment + CDec(rca.ToString("N2"))
                ' The strict comparison keeps the first row among equal largest shares; maxrow
                ' stays -1 if no share is above zero.
                If rca > maxamt Then
                    maxamt = rca
                    maxrow = row
                End If
                .Item("colPayment", row).Value = rca
                .Item("colLiquidate", row).Value = rca

                ' Under status A a share that covers the balance marks the row F with liquidate
                ' locked to the balance; otherwise P, unless its line already has
                ' MAX_PAYMENT_LINES, which forces F. Any other status is copied to the row, with F
                ' and P handled the same way.
                Select Case CStr(qcbStatus.GetSelectedListItemTag)
                    Case "A"
                        If rca >= CDec(qgPOPayments.Item("colBalance", row).Value.ToString) Then
                            qgPOPayments.Item("colCalcStatus", row).Value = "F"
                            qgPOPayments.Item("colLiquidate", row).Value = qgPOPayments.Item("colBalance", row).Value.ToString
                            qgPOPayments.Item("colLiquidate", row).ReadOnly = True
                        Else 'Added for June BD 1.5.1
                            qgPOPayments.Item("colCalcStatus", row).Value = "P"
                            qgPOPayments.Item("colLiquidate", row).ReadOnly = False
                            If _NumPaymentlines(CInt(qgPOPayments.Item("colLineNo", row).Value.ToString)) = MAX_PAYMENT_LINES Then
                                qgPOPayments.Item("colCalcStatus", row).Value = "F"
                                qgPOPayments.Item("colLiquidate", row).Value = qgPOPayments.Item("colBalance", row).Value.ToString
                                qgPOPayments.Item("colLiquidate", row).ReadOnly = True
                            End If
                        End If
                    Case Else
                        qgPOPayments.Item("colCalcStatus", row).Value = CStr(qcbStatus.GetSelectedListItemTag)
                        Select Case CStr(qcbStatus.GetSelectedListItemTag)
                            Case "F"
                                qgPOPayments.Item("colLiquidate", row).Value = qgPOPayments.Item("colBalance", row).Value.ToString
                                qgPOPayments.Item("colLiquidate", row).ReadOnly = True
                            Case "P"
                                qgPOPayments.Item("colCalcStatus", row).Value = "P"
                                qgPOPayments.Item("colLiquidate", row).ReadOnly = False
                                If _NumPaymentlines(CInt(qgPOPayments.Item("colLineNo", row).Value.ToString)) = MAX_PAYMENT_LINES Then
                                    qgPOPayments.Item("colCalcStatus", row).Value = "F"
                                    qgPOPayments.Item("colLiquidate", row).Value = qgPOPayments.Item("colBalance", row).Value.ToString
                                    qgPOPayments.Item("colLiquidate", row).ReadOnly = True
                                End If
                        End Select
                End Select


            Next row
            ' Rounding leftovers go to the largest share; e.g. three equal balances and payment
            ' 100 give 33.33 each, sum 99.99, so the first row becomes 33.34.
            If (payment <> CDec(qtbPayment.Text)) AndAlso (maxrow <> -1) Then
                Dim diff As Decimal
                diff = CDec(qtbPayment.Text) - payment
                .Item("colPayment", maxrow).Value = (maxamt + diff).ToString("N2")
                .Item("colLiquidate", maxrow).Value = (maxamt + diff).ToString("N2")
                ' The adjusted row is re-checked with the same status rules as in the loop, now
                ' against its corrected amount.
                Select Case CStr(qcbStatus.GetSelectedListItemTag)
                    Case "F"
                        qgPOPayments.Item("colLiquidate", maxrow).Value = qgPOPayments.Item("colBalance", maxrow).Value.ToString
                        qgPOPayments.Item("colLiquidate", maxrow).ReadOnly = True
                    Case "P"
                        qgPOPayments.Item("colCalcStatus", maxrow).Value = "P"
                        qgPOPayments.Item("colLiquidate", maxrow).ReadOnly = False
                        If _NumPaymentlines(CInt(qgPOPayments.Item("colLineNo", maxrow).Value.ToString)) = MAX_PAYMENT_LINES Then
                            qgPOPayments.Item("colCalcStatus", maxrow).Value = "F"
                            qgPOPayments.Item("colLiquidate", maxrow).Value = qgPOPayments.Item("colBalance", maxrow).Value.ToString
                            qgPOPayments.Item("colLiquidate", maxrow).ReadOnly = True
                        End If
                    Case "A"
                        If (maxamt + diff) >= CDec(qgPOPayments.Item("colBalance", maxrow).Value.ToString) Then
                            qgPOPayments.Item("colCalcStatus", maxrow).Value = "F"
                            qgPOPayments.Item("colLiquidate", maxrow).Value = qgPOPayments.Item("colBalance", maxrow).Value.ToString
                            qgPOPayments.Item("colLiquidate", maxrow).ReadOnly = True
                        Else 'Added For JUN BD 7
                            qgPOPayments.Item("colCalcStatus", maxrow).Value = "P"
                            qgPOPayments.Item("colLiquidate", maxrow).ReadOnly = False
                            If _NumPaymentlines(CInt(qgPOPayments.Item("colLineNo", maxrow).Value.ToString)) = MAX_PAYMENT_LINES Then
                                qgPOPayments.Item("colCalcStatus", maxrow).Value = "F"
                                qgPOPayments.Item("colLiquidate", maxrow).Value = qgPOPayments.Item("colBalance", maxrow).Value.ToString
                                qgPOPayments.Item("colLiquidate", maxrow).ReadOnly = True
                            End If
                        End If
                End Select
            End If

            ' Records are rebuilt only after every grid cell, including the rounding adjustment,
            ' has been set.
            BuildRecords()
        End With
        Return ""
    End Function

    ''' <summary>
    ''' Builds a temporary payment record from the payment amount, use tax flag and status, and lets
    ''' ComputeUTax fill its UAmount for display.
    ''' </summary>
    Private Sub DisplayUseTaxAmount()
        Dim uamount As Double

        Try
            Dim ostatus, oflag As Object
            With qcbStatus
                ostatus = .GetSelectedListItemTag
            End With

            With qcbUseTax
                oflag = .GetSelectedListItemTag
            End With

            ' With no use tax flag selected, or on any error in the block, the label shows zero as
            ' currency.
            If oflag Is Nothing Then Exit Try

            Dim paymt = New POManager.POPaymentRecord
            Dim paymtValue As GLDSYS.PO_PAYMENT = paymt.Value
            With paymtValue
                .Amount = ExtractNumericAmountFromDollarAmount(qtbPayment.Text)
                .Flag = oflag.ToString
                ' A missing status makes ToString throw, so the status becomes an empty string
                ' instead.
                Try
                    .Status = ostatus.ToString
                Catch
                    .Status = ""
                End Try
            End With
            ' The edited fields are written back through Value before ComputeUTax reads the
            ' record.
            paymt.Value = paymtValue
            ComputeUTax(paymt)
            uamount = paymt.Value.UAmount
        Catch

        End Try

        qlUseTaxAmount.Text = uamount.ToString("C")
    End Sub

    Private Sub ExitMenuItem_Click(sender As Object, e As EventArgs) Handles ExitMenuItem.Click, tsbExit.Click
        Close()
    End Sub

    ''' <summary>
    ''' Opens the override password check when the menu item is chosen.
    ''' </summary>
    Private Sub OverridePWMenuItem_Click(sender As Object, e As EventArgs) Handles OverridePWMenuItem.Click
        ValidateOverride(True)
    End Sub

    ''' <summary>
    ''' Checking the box makes the discount editable, though unchecking does not lock it here; the
    ''' net, the split and the dirty flag are then refreshed.
    ''' </summary>
    Private Sub qcbDiscountFlag_CheckedChanged(sender As Object, e As EventArgs) Handles qcbDiscountFlag.CheckedChanged
        'Added 11/09/2012  to Use or not to use the discount flag
        If qcbDiscountFlag.Checked Then
            qtbDiscount.Editable = True
        End If
        DisplayDiscNet()
        SplitPaymentAmount()
        SetDirtyFlag()
    End Sub

    Private Sub qcbBatchNumber_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles qcbBatchNumber.Validating
        ' Any earlier status message is cleared at the start of each validation.
        DisplayStatus("")

        If qcbBatchNumber.SelectedIndex >= 0 Then
            'nothing to do
        Else
            'need to find
            Dim vTest = Mid(qcbBatchNumber.Text, 1, 4).Trim
            If vTest = "" Then
                Exit Sub
            End If

            Dim newTest As String = ""
            For lPos As Integer = 1 To vTest.Length
                If IsNumeric(Mid(vTest, lPos, 1)) Then newTest &= Mid(vTest, lPos, 1)
            Next

            If IsNumeric(newTest) Then
                'can find
                If newTest.Length < 4 Then
                    newTest = newTest.PadLeft(4, "0"c)
                End If
                qcbBatchNumber.SelectItemByString(newTest, True, True, -1)

                ' The selection handler is called directly so dependent fields update as they
                ' would after a user pick.
                qcbBatchNumber_SelectedIndexChanged(Nothing, New EventArgs)

                ' An unknown batch clears the typed text and reports the padded number in the
                ' status bar.
                If qcbBatchNumber.SelectedIndex = -1 Then
                    'Attempted but batch was not found
                    qcbBatchNumber.Text = String.Empty
                    DisplayStatus("Batch " & newTest & " not found")
                End If
            End If
        End If

        ' Due date enablement is refreshed on every validation, whether or not a search ran.
        EnableDueDateByBatch()
    End Sub

    Private Sub frmChangePOPaymentX_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' When changes are unsaved and the user declines to close, the close is cancelled and
        ' _SkipValidation is reset.
        If _isDirty AndAlso Not ConfirmClose("PO Payment (PO)") Then
            _SkipValidation = False
            e.Cancel = True
            Exit Sub
        End If

        Try
            ' Hiding first takes the form off screen while the cleanup below runs.
            Me.Hide()
        Catch ex As Exception

        End Try

        ' Each quick-view window is handled in its own Try so one failure does not stop the
        ' others; its handler is removed before it is closed.
        Try
            RemoveHandler _VFQ_PO.RecordsChanged, AddressOf QuickViewRecordsChangedPO
            If _VFQ_PO IsNot Nothing AndAlso Not _VFQ_PO.IsDisposed Then
                _VFQ_PO.Close()
            End If
        Catch ex As Exception

        End Try

        Try
            RemoveHandler _VFQ_PM.RecordsChanged, AddressOf QuickViewRecordsChangedPM
            If _VFQ_PM IsNot Nothing AndAlso Not _VFQ_PM.IsDisposed Then
                _VFQ_PM.Close()
            End If
        Catch ex As Exception

        End Try

        Try
            RemoveHandler _VFQ_REQ.RecordsChanged, AddressOf QuickViewRecordsChangedREQ
            If _VFQ_REQ IsNot Nothing AndAlso Not _VFQ_REQ.IsDisposed Then
                _VFQ_REQ.Close()
            End If
        Catch ex As Exception

        End Try

        _FormClosing = True

        ' Settings are saved after the quick-view windows are closed and the closing flag is set.
        SaveSettings()

        If CallingForm IsNot Nothing Then
            Dim parentForm As frmPOPaymentsX = TryCast(CallingForm, frmPOPaymentsX)

            If parentForm IsNot Nothing AndAlso Not parentForm.IsDisposed Then
                ' The calling form is put back into display mode only when it is a frmPOPaymentsX
                ' that the user has not closed already.
                parentForm.Mode = DATA_FORM_MODE.DISPLAY_MODE
                parentForm.ReEnableDisableSaveButtons(True) 'added 1/11/2010
            End If
        End If


        ' The event is raised last, after the caller has been restored and settings saved.
        RaiseEvent DataFormClosing(sender, e)
    End Sub

    ''' <summary>
    ''' Either clears the stored settings or saves the grid and form layout; both branches finish by
    ''' pushing the updates through UpdateSettings.
    ''' </summary>
    Private Sub SaveSettings()
        If ClearSettingsOnExit Then

            'Clears the settings off the DB and sets the SETTINGS_CLEARED flag
            QSSXDSProxy.AddSettingsUpdate("", "", "", CStr(True), False)
            QSSXDSProxy.UpdateSettings()
        Else
            'yes this is a catch all - but we never want to lose someone elses data
            'no matter how random some or all of it may be
            Try
                'saves Grid Settings in MDI class - this class will know if its Readonly and will not save it if it is.
                SaveCustomSettings.SaveGridSettings(qgPOPayments, True, False, False, "qgPOPayments")

                'Call MDI saver for the forms
                SaveCustomSettings.SaveFormSettings(Me, "")

            Catch ex As Exception

            End Try

            QSSXDSProxy.UpdateSettings()
        End If
    End Sub

#Region "Properties & Delegates"
    ''' <summary>
    ''' Always reports the data as not valid, whatever is passed in.
    ''' </summary>
    Public Function ValidateData(data As Object) As Boolean Implements IDataForm.ValidateData
        Return False
    End Function

    ''' <summary>
    ''' Shared, so one value serves every instance of the form.
    ''' </summary>
    Private Shared _FormShown As Boolean

#End Region


End Class
