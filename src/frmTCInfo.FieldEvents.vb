' Connects the travel claim form's field, grid, toolbar and child-form events to shared form
' state. Edits pass through SetDirtyFlag, which marks the form dirty and shows "*" in the status
' strip. They also pass through ChangeReuseValues, which hands the batch, invoice date or
' description control to the module-level reuse logic. Several handlers first check _FormLoaded,
' _FormIsClosing, _SkipValidation and _mode, so events raised while loading, closing or viewing
' change nothing. The hidden qacAccount control acts as a formatter that turns grid account text
' into clip text, used both for removing blank lines and for validating accounts.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.Databases.TELTANORNetDatabases
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ModGlobal
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports System.Data.SqlClient
Imports TELTANORSystem.GUI.ControlEnumerations
Imports System.Math
Imports TELTANORSystem.ConstantsAndStructures.TELTANORConstants
Imports TELTANORSystem.GUI
Imports System.ComponentModel


Partial Public Class frmTCInfo
    Inherits System.Windows.Forms.Form

    '_AccountsValidator with events added on The Designer Side

    Private Delegate Sub UpdateAcctClassClipText(ByVal clipText As String)
    Private Delegate Sub UpdateVendorText(ByVal VendorNumber As String)  'TFS 6603

    ''' <summary>
    ''' Reads the "TCPYMT" program option string for UserDiNo and derives flags from single
    ''' character positions. With Data "X101", position 2 is "1" so mileage is checked, position 3
    ''' is "0" so _CanAddChangeDelete is True, and position 4 is "1" so _CanDoXOption is True. When
    ''' the string is shorter than a position, Mid returns "" and that comparison is False.
    ''' </summary>
    Private Sub GetProgramOption()
        Dim objPrgopt As TELTANORSystem.Databases.GLDSYS.PROGRAM_OPTION = GlobalServerCalls.GetProgramOption(TELTANORClass.UserDiNo, "TCPYMT")
        If objPrgopt.Data IsNot Nothing Then
            With qcbMileage
                .Checked = Microsoft.VisualBasic.Mid(objPrgopt.Data, 2, 1) = "1"
                ' The user-security preset overrides the option: "Y" turns mileage on even when
                ' position 2 is not "1".
                If _TCPYMTUserSec.PresetForMileageFlag = "Y" Then
                    qcbMileage.Checked = True
                End If
            End With

            ' _CanDoXOption can only be True when _CanAddChangeDelete is True, so a user who
            ' cannot add, change or delete never gets the X option.
            _CanAddChangeDelete = Microsoft.VisualBasic.Mid(objPrgopt.Data, 3, 1) = "0"
            _CanDoXOption = (Microsoft.VisualBasic.Mid(objPrgopt.Data, 4, 1) = "1" AndAlso _CanAddChangeDelete)
        Else
            ' Without option data, only the user-security preset decides the mileage check, and
            ' _CanAddChangeDelete and _CanDoXOption keep whatever values they already had.
            qcbMileage.Checked = (_TCPYMTUserSec.PresetForMileageFlag = "Y")
        End If
    End Sub

    ''' <summary>
    ''' Checks a typed invoice number, and only in add mode; when autonumbering is on, the number is
    ''' not typed by the user, so nothing is checked.
    ''' </summary>
    Private Sub qtbInvoiceNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qtbInvoiceNo.Validating

        If _mode <> TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then Exit Sub
        If _FormIsClosing Then Exit Sub
        'TFS 12770: Fixed the isclosing issue for the Autonumber setting.
        If _AutonumberOn Then Exit Sub

        Dim invoiceNo As String = Trim(qtbInvoiceNo.Text)
        ' Non-numeric input is wiped rather than rejected, which leaves the field empty.
        If Not IsNumeric(invoiceNo) Then
            qtbInvoiceNo.Text = ""
            Exit Sub
        Else
            ' Numeric input is brought to six characters with "0" as the fill character and
            ' written back, so the duplicate check below sees the normalised number.
            invoiceNo = GetFixedLengthString(invoiceNo, 6, "0"c, False)
            qtbInvoiceNo.Text = invoiceNo
        End If

        ' On a duplicate, the text is selected so that retyping replaces it; a unique number
        ' clears any earlier duplicate message.
        If checkForDuplicateNum() Then
            Me.qtbInvoiceNo.SelectAll()
            DisplayStatus(invoiceNo & " already exists")
            Exit Sub
        Else
            DisplayStatus("")
        End If

    End Sub
    ''' <summary>
    ''' Labels each row header with its 1-based position, so the row at index 0 shows "1"; the
    ''' labels must be redone after rows are removed to stay in sequence.
    ''' </summary>
    Private Sub ReNumberRows()
        Dim row As DataGridViewRow
        For Each row In Me.qgTC.Rows
            row.HeaderCell.Value = (row.Index + 1).ToString
        Next
    End Sub

    ''' <summary>
    ''' Removes grid rows whose account is blank, but leaves the grid's uncommitted new row in
    ''' place.
    ''' </summary>
    Private Sub RemoveBlankLines()
        Dim Index As Integer
        Try
            With Me.qgTC
                ' Walking from the last row backward means a removal never shifts the index of a
                ' row that has not been visited yet.
                For Index = (qgTC.Rows.Count - 1) To 1 Step -1
                    qacAccount.Text = Convert.ToString(qgTC.GetCellValue(C_COL_ACCTNUMBER, Index))
                    ' A row counts as blank when BlankStringValue accepts qacAccount's ClipText
                    ' for its account, not when the raw cell text is empty.
                    If (BlankStringValue((qacAccount.ClipText))) Then
                        If Not Me.qgTC.Rows(Index).IsNewRow Then
                            .RemoveRow(Index)
                        End If

                    End If
                Next Index
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Totals the payment, net payment and use-tax columns over every grid row and shows each total
    ''' as currency in the current culture's format. DBNull cells are skipped, and a Value of
    ''' Nothing converts to 0 through CDec. Example: payments of 10.50 and 4.25 plus a DBNull row
    ''' give a payment total of 14.75.
    ''' </summary>
    Private Sub DisplayTotals()
        Dim PaymentTotal As Decimal = 0
        Dim NetTotal As Decimal = 0
        Dim UseTaxTotal As Decimal = 0

        For intIndex As Integer = 0 To qgTC.RowCount - 1

            If qgTC.Rows(intIndex).Cells(C_COL_PAYMENT).Value IsNot DBNull.Value Then
                PaymentTotal = PaymentTotal + CDec(qgTC.Rows(intIndex).Cells(C_COL_PAYMENT).Value)
            End If
            If qgTC.Rows(intIndex).Cells(C_COL_NETPAYMENT).Value IsNot DBNull.Value Then
                NetTotal = NetTotal + CDec(Me.qgTC.Rows(intIndex).Cells(C_COL_NETPAYMENT).Value)
            End If
            If qgTC.Rows(intIndex).Cells(C_COL_USETAXAMT).Value IsNot DBNull.Value Then
                UseTaxTotal = UseTaxTotal + CDec(Me.qgTC.Rows(intIndex).Cells(C_COL_USETAXAMT).Value)
            End If
        Next
        qtbpymTotal.Text = PaymentTotal.ToString("C")
        qtbpymNet.Text = NetTotal.ToString("C")
        qtbUseTax.Text = UseTaxTotal.ToString("C")
    End Sub

    Private Sub form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        HandleFormKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' Resets the dirty state and blanks the "tsiDirty" marker; the flag is cleared even when no
    ''' status-strip manager exists.
    ''' </summary>
    Public Sub ClearDirtyFlag()
        _isDirty = False
        If _SSManager Is Nothing Then Exit Sub
        If _SSManager.UpperStatusStrip.Items.ContainsKey("tsiDirty") Then _SSManager.UpperStatusStrip.Items("tsiDirty").Text = ""
    End Sub

    ''' <summary>
    ''' Marks the form as having unsaved edits and shows "*" in "tsiDirty". It ignores changes fired
    ''' before the form has loaded, while validation is suppressed, while closing or in view mode,
    ''' so filling or showing a record never marks it dirty.
    ''' </summary>
    Public Sub SetDirtyFlag()

        If _FormLoaded = False Then Exit Sub 'TFS12770
        If _SkipValidation Then Exit Sub 'RENRATRO-6651
        If _FormIsClosing Then Exit Sub 'TFS12770
        If _mode = TELTANOREnumerations.DATA_FORM_MODE.VIEW_MODE Then Exit Sub
        _isDirty = True
        If _SSManager Is Nothing Then Exit Sub
        If _SSManager.UpperStatusStrip.Items.ContainsKey("tsiDirty") Then _SSManager.UpperStatusStrip.Items("tsiDirty").Text = "*"
    End Sub

    Private Sub qtbDescription_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qtbDescription.TextChanged
        SetDirtyFlag()
    End Sub

    ''' <summary>
    ''' Leaving the description hands that control to the reuse logic but does not mark the form
    ''' dirty; the TextChanged handler above does that.
    ''' </summary>
    Private Sub qtbDescription_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qtbDescription.Validating
        ChangeReuseValues(ReuseChoices.InvoiceDescription) 'TFS 15386
    End Sub

    ''' <summary>
    ''' Decides whether leaving the date picker should update the reused invoice date and mark the
    ''' form dirty.
    ''' </summary>
    Private Sub qdpInvoiceDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qdpInvoiceDate.Validating

        Dim ChangeReusableValueOrNot As Boolean = True 'always set unless same as...

        If Not _FormLoaded Then Exit Sub
        If _FormIsClosing Then Exit Sub
        If _SkipValidation Then Exit Sub 'RENRATRO-6651

        Select Case _mode
            Case TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE
                ' In add mode, a date equal to the stored reuse date needs no update, and a date
                ' equal to __GlobalSoftwareDate ends the handler with nothing changed.
                If _PrefReuseInvoiceDate Then
                    If ReuseInvoiceDate = qdpInvoiceDate.DateOnScreen Then
                        ChangeReusableValueOrNot = False
                    End If
                End If
                If qdpInvoiceDate.DateOnScreen = __GlobalSoftwareDate Then Exit Sub
            Case TELTANOREnumerations.DATA_FORM_MODE.CHANGE_MODE, TELTANOREnumerations.DATA_FORM_MODE.DELETE_MODE
                ' In change or delete mode, the date counts as changed only when it differs from
                ' the header date of the record as loaded; with no loaded record, nothing is
                ' updated.
                If _originalTCData Is Nothing OrElse _originalTCData._PVHeaderData.PVHeader.AphdInvDate = Me.qdpInvoiceDate.DateOnScreen Then
                    ChangeReusableValueOrNot = False
                End If
            ' View mode and any other mode leave everything untouched.
            Case Else
                Exit Sub
        End Select

        If ChangeReusableValueOrNot Then
            ChangeReuseValues(ReuseChoices.InvoiceDate) 'tfs 13939 26 fixed
            SetDirtyFlag()
        End If

    End Sub
    ''' <summary>
    ''' Unlike Validating, every value change updates the reused date and the dirty flag, limited
    ''' only by the guards inside those two methods.
    ''' </summary>
    Private Sub qdpInvoiceDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qdpInvoiceDate.ValueChanged
        ChangeReuseValues(ReuseChoices.InvoiceDate)
        SetDirtyFlag()
    End Sub

    ''' <summary>
    ''' Both the closing of the drop-down and a committed selection run the same update, so either
    ''' event refreshes the reused batch and the dirty flag.
    ''' </summary>
    Private Sub qcbBatchNumber_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles qcbBatchNumber.DropDownClosed
        ChangeReuseValues(ReuseChoices.Batch)
        SetDirtyFlag()
    End Sub
    Private Sub qcbBatchNumber_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles qcbBatchNumber.SelectionChangeCommitted
        ChangeReuseValues(ReuseChoices.Batch)
        SetDirtyFlag()
    End Sub

    ''' <summary>
    ''' Passes only the control that matches reuseWhat to modglobal.ChangeReuseValues, with Nothing
    ''' for the other two, while All passes all three. Any other ReuseChoices value does nothing,
    ''' and so does a call made before the form has loaded or in view mode.
    ''' </summary>
    Private Sub ChangeReuseValues(ByVal reuseWhat As ReuseChoices)
        If Not _FormLoaded Then Exit Sub

        If Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.VIEW_MODE Then Exit Sub

        If reuseWhat = ReuseChoices.Batch Then
            modglobal.ChangeReuseValues(reuseWhat, qcbBatchNumber, Nothing, Nothing)
        ElseIf reuseWhat = ReuseChoices.InvoiceDate Then
            modglobal.ChangeReuseValues(reuseWhat, Nothing, qdpInvoiceDate, Nothing)
        ElseIf reuseWhat = ReuseChoices.InvoiceDescription Then
            modglobal.ChangeReuseValues(reuseWhat, Nothing, Nothing, qtbDescription)
        ElseIf reuseWhat = ReuseChoices.All Then
            modglobal.ChangeReuseValues(reuseWhat, qcbBatchNumber, qdpInvoiceDate, qtbDescription)
        End If
    End Sub

    ''' <summary>
    ''' Draws the binoculars icon only in the account lookup button column; other cells paint as
    ''' usual.
    ''' </summary>
    Private Sub qg_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles qgTC.CellPainting
        'TFS 9323 Make GL, vendor, job and acctclass lookups show the binoc
        If e.ColumnIndex = Me.COLACCTLOOKUPINDEX Then
            PaintBinocsOnGridCellLookupButton(Me.qgTC, e, "icoBINOCULR16")
        End If
    End Sub

    ''' <summary>
    ''' Returns a row's account as qacAccount's ClipText. It returns "" when the cell is not an
    ''' account-class cell, is in pseudo mode, holds DBNull or blank text, yields blank clip text,
    ''' or raises any error. Callers treat "" as having no account to check.
    ''' </summary>
    Private Function GetUnformattedAcctClass(ByVal rowIndex As Integer) As String
        Dim clipText As String = ""
        Dim acctNo As String = ""
        Dim result As String = ""

        Try

            Dim acctCell As TELTANORAccountClassCell = TryCast(Me.qgTC.Rows(rowIndex).Cells(C_COL_ACCTNUMBER), TELTANORAccountClassCell)
            If acctCell Is Nothing Then Exit Try
            If acctCell.IsPseudoMode Then Exit Try

            clipText = ""
            acctNo = ""
            If Me.qgTC.GetCellValue(C_COL_ACCTNUMBER, rowIndex) Is DBNull.Value Then Exit Try

            acctNo = Trim(CType(Me.qgTC.GetCellValue(C_COL_ACCTNUMBER, rowIndex), String))
            If acctNo = "" Then Exit Try

            ' Assigning the text to qacAccount reuses that control's formatting to get the clip
            ' text, and it overwrites whatever qacAccount held before.
            qacAccount.Text = acctNo
            clipText = qacAccount.ClipText()
            If BlankStringValue(clipText) Then Exit Try

            result = clipText

        Catch ex As Exception

            ' ignore errors...

        End Try

        Return result

    End Function

    ''' <summary>
    ''' _GridFocused records whether the grid holds focus, and it is set before the shared leave
    ''' logic runs.
    ''' </summary>
    Private Sub qgTC_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgTC.Leave
        _GridFocused = False
        TELTANORGridLeave(sender, e)
    End Sub

    Private Sub qgTC_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgTC.Enter
        _GridFocused = True
        TELTANORGridEnter(sender, e)
    End Sub

    ''' <summary>
    ''' Checks the account class of each row that has a non-blank account and stops at the first
    ''' failure. That failure is shown as "Line n: message", with n counting from 1, and the row's
    ''' account cell is opened for editing. Returns False only after such a failure; if an error
    ''' escapes the loop, the result stays True.
    ''' </summary>
    Private Function ValidateAccounts() As Boolean
        Dim result As Boolean = True

        Dim _User As String = TELTANORClass.UserDiNo
        Dim _Year As String = TELTANORClass.UserYear
        Dim _DocType As String = "TC"
        Dim AcctClass As String = ""
        Dim rowLeft As String = ""
        Dim validationMsg As String = ""
        Dim accountValidationInfo As AccountClassValidator.AccountClassFullValidationInfo = Nothing  'TFS 24517


        Try

            With Me.qgTC
                Dim ctr As Integer
                For ctr = 0 To qgTC.Rows.Count - 1
                    Dim calleeStr As String = "frmTCInfo.ValidateAccounts[" & ctr.ToString & "]"
                    rowLeft = (ctr + 1).ToString
                    AcctClass = GetUnformattedAcctClass(ctr)
                    If AcctClass <> "" Then
                        If Not ValidateAccountClass(_User, _Year, _DocType, AcctClass, validationMsg, CBool(rowLeft), 0, "-1", accountValidationInfo, calleeStr) Then
                            DisplayStatus("Line " & rowLeft & ": " & validationMsg)


                            result = False
                            Try
                                .Focus()
                                ' Clearing the current cell first ends any edit in progress, so
                                ' the failing row's account cell can then be made current and put
                                ' into edit mode.
                                .CurrentCell = Nothing
                                .CurrentCell = .Rows(ctr).Cells(.Columns("colAcctNumber").Index)
                                .BeginEdit(True)
                            Catch ex As Exception
                                'just leave it...
                            End Try
                            Exit For
                        End If
                    End If
                Next ' ctr
            End With 'qgTC
        Catch ex As Exception
            ' just leave it
        End Try
        Return result
    End Function


    Private Sub _AccountsValidator_DisplayStatus(ByVal Msg As String) Handles _AccountsValidator.DisplayStatus
        DisplayStatus(Msg)
    End Sub

    ''' <summary>
    ''' Answers the validator's override request through the ByRef argument. When override mode is
    ''' not already on, PerformClick runs the OverridePWMenuItem handler at once, and that handler
    ''' may set _IsOverrideMode; whatever value it leaves is returned.
    ''' </summary>
    Private Sub _AccountsValidator_IsOverrideMode(ByRef IsOverrideMode As Boolean) Handles _AccountsValidator.OverrideRequired
        'TFS 23545
        'this form variable will be pre-set with the local value or the routine below will call the real valudation routine...
        If _IsOverrideMode Then
            IsOverrideMode = _IsOverrideMode
        Else
            'force the menu item to cause a validation routine...
            OverridePWMenuItem.PerformClick()
            IsOverrideMode = _IsOverrideMode
        End If

    End Sub

    ''' <summary>
    ''' Cancelling records both a response and a cancel, for any code waiting on
    ''' _MessageFormResponded.
    ''' </summary>
    Private Sub _MessageForm_Cancelled() Handles _MessageForm.Cancelled  'TFS 15636
        _MessageFormCancelled = True
        _MessageFormResponded = True
    End Sub

    ''' <summary>
    ''' Closing the message form without an earlier OK counts as a cancel; after Okayed, closing
    ''' changes nothing.
    ''' </summary>
    Private Sub _MessageForm_ClosedTheForm() Handles _MessageForm.ClosedTheForm  'TFS 15636
        If Not _MessageFormOkayed Then
            _MessageFormCancelled = True
            _MessageFormResponded = True
        End If
    End Sub

    Private Sub _MessageForm_Okayed() Handles _MessageForm.Okayed  'TFS 15636
        _MessageFormOkayed = True
        _MessageFormResponded = True
    End Sub

    ''' <summary>
    ''' Moves the grid to the row the message form names, ignoring any index outside 0 to Rows.Count
    ''' - 1, then brings this form forward; failures to focus are ignored.
    ''' </summary>
    Private Sub _MessageForm_SelectRow(ByVal RowIndex As Integer) Handles _MessageForm.SelectRow  'TFS 15636
        'Items in the grid are 0 based.
        Dim grid As TELTANORGridNET = qgTC

        If RowIndex < 0 Then Exit Sub
        If RowIndex > grid.Rows.Count - 1 Then Exit Sub

        grid.CurrentCell = Nothing
        grid.GoToRow(RowIndex)
        grid.Rows(RowIndex).Selected = True
        Try
            Me.BringToFront()
            Me.Focus()
            If grid.Enabled Then grid.Focus()
        Catch ex As Exception
            'whatever
        End Try

    End Sub

    ''' <summary>
    ''' Reports whether the loaded claim may be changed, based on its batch due-date status. It sets
    ''' the Change button's tooltip to the reason, or back to STR_CHANGE. With no loaded record, or
    ''' on any error, it returns True.
    ''' </summary>
    Private Function IsChangeModeAllowed() As Boolean
        Dim result As Boolean = True

        Try

            If _originalTCData IsNot Nothing Then
                Dim msg As String = ""
                If Not IsOKToDeleteOrChangeConsideringXBatchStatus(_originalTCData._PVHeaderData.PVHeader.AphdXDdStatus, msg) Then
                    tsbChange.ToolTipText = "Can't change this Travel Claim because the Batch Due-Date Status is " & msg
                    Return False
                Else
                    tsbChange.ToolTipText = STR_CHANGE
                End If
            End If

        Catch ex As Exception

        End Try
        Return result
    End Function

    ''' <summary>
    ''' Works the same way as IsChangeModeAllowed but for deleting, using the tsbDelete tooltip and
    ''' STR_DELETE.
    ''' </summary>
    Private Function IsDeleteModeAllowed() As Boolean
        Dim result As Boolean = True
        Try

            If _originalTCData IsNot Nothing Then
                Dim msg As String = ""
                If Not IsOKToDeleteOrChangeConsideringXBatchStatus(_originalTCData._PVHeaderData.PVHeader.AphdXDdStatus, msg) Then
                    tsbDelete.ToolTipText = "Can't delete this Travel Claim because the Batch Due-Date Status is " & msg
                    Return False
                Else
                    tsbDelete.ToolTipText = STR_DELETE
                End If
            End If

        Catch ex As Exception

        End Try
        Return result
    End Function

    'TFS 13441: modified to work with the changes...
    Private Sub UcBatchInfoLabel1_DisplayStatus(ByVal msg As String) Handles UcBatchInfoLabel1.DisplayStatus
        DisplayStatus(msg)
    End Sub

    ''' <summary>
    ''' Sets _PseudoToggling only for a numpad divide key pressed while the grid is active on a real
    ''' row in the account column. Any other key clears it, so the flag reflects just the latest
    ''' key.
    ''' </summary>
    Private Sub frmTCInfo_PreviewKeyDown(sender As Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Me.PreviewKeyDown
        'RENRATRO-5149 Handle numpad divide key for pseudo edit

        If Me.ActiveControl Is qgTC AndAlso Me.qgTC.RowIndex >= 0 AndAlso Me.qgTC.ColIndex = C_COL_ACCTNUMBER AndAlso e.KeyCode = Keys.Divide Then
            Me._PseudoToggling = True
        Else
            Me._PseudoToggling = False
        End If

    End Sub

    ''' <summary>
    ''' Shows the fiscal year in qtbFY. By default this is the user's year, but in any mode other
    ''' than add it is the loaded record's header year when that year is present and different. The
    ''' Finally block writes the box even if reading the record fails.
    ''' </summary>
    Private Sub SetFY()
        Try
            _currFY = TELTANORClass.UserYear
            'what mode are we in?
            If _mode <> TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then
                'what do we have data here...?
                If _TCData IsNot Nothing Then
                    If _TCData._PVHeaderData.PVHeader.AphdYear IsNot Nothing Then
                        If _TCData._PVHeaderData.PVHeader.AphdYear <> TELTANORClass.UserYear Then
                            _currFY = _TCData._PVHeaderData.PVHeader.AphdYear
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            'just let the value be the current user fy
        Finally
            qtbFY.Text = _currFY
        End Try
    End Sub

    ''' <summary>
    ''' Lines up the batch info label, the payment-due label and the date picker from left to right
    ''' after the batch combo, each starting where the previous control ends. Example: a combo at
    ''' Left 100 with Width 80 puts the info label at 180, and with that label 50 wide, qlPaymentDue
    ''' starts at 230.
    ''' </summary>
    Private Sub SetLefts()
        Try
            Dim LastX As Integer = qcbBatchNumber.Left + qcbBatchNumber.Width
            UcBatchInfoLabel1.Left = LastX
            LastX = LastX + UcBatchInfoLabel1.Width
            qlPaymentDue.Left = LastX
            LastX = LastX + qlPaymentDue.Width
            qdpPaymentDue.Left = LastX
        Catch ex As Exception
            'who cares if this failed
        End Try
    End Sub

    ''' <summary>
    ''' Stops an account lookup in progress: it closes the lookup window, asks BackgroundWorker2 to
    ''' cancel, hides this button, and restores the cursors and the status text.
    ''' </summary>
    Private Sub tsbStopAccountLookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbStopAccountLookup.Click

        Try

            TELTANORSystem.TELTANORNetBase.GLLookupWrapper.CloseLookup()
            If Me.BackgroundWorker2.IsBusy Then
                If Not Me.BackgroundWorker2.CancellationPending Then
                    ' CancelAsync throws unless WorkerSupportsCancellation is True, so that is set
                    ' first; the request takes effect only when the worker's own code checks
                    ' CancellationPending.
                    Me.BackgroundWorker2.WorkerSupportsCancellation = True
                    Me.BackgroundWorker2.CancelAsync()
                End If
            End If
            tsbStopAccountLookup.Visible = False
            Me.Cursor = Cursors.Default
            Me.qgTC.Cursor = Cursors.Default
            Me.tsPVInfo.Cursor = Me.Cursor
            DisplayStatus("")
        Catch ex As Exception

        End Try

    End Sub

    Private Sub tsbStopAccountLookup_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbStopAccountLookup.MouseEnter

        ' Shows a hand cursor while the pointer is over the stop button, and leaving restores the
        ' form's cursor.
        Me.tsPVInfo.Cursor = System.Windows.Forms.Cursors.Hand

    End Sub

    Private Sub tsbStopAccountLookup_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbStopAccountLookup.MouseLeave

        Me.tsPVInfo.Cursor = Me.Cursor

    End Sub

    ''' <summary>
    ''' Opens the attachments for this claim, keyed by doc type "TC", UserDiNo, the fiscal year and
    ''' the invoice number. Without an invoice number it only shows a status message, and a blank FY
    ''' box falls back to the user's year. A user-security setting chooses between
    ''' AttachmentsManager's tool and the frmAttachments dialog.
    ''' </summary>
    Private Sub tsbAttachments_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbAttachments.Click, tsmAttachments.Click

        Dim Ref As String = String.Empty
        Dim DiNo As String
        Dim Year As String


        Try
            Ref = Me.qtbInvoiceNo.Text
        Catch
        End Try

        If String.IsNullOrWhiteSpace(Ref) Then   'TFS #22689
            Me.DisplayStatus("The Invoice # could not be resolved.")
            Exit Sub
        End If

        DiNo = TELTANORClass.UserDiNo
        Year = qtbfy.Text

        If String.IsNullOrWhiteSpace(Year) Then
            Year = TELTANORClass.UserYear
        End If

        'TFS 13665: Fixed this issue.
        If UserSecurityManager.USERSEC_ATCHNEW.UseAPIAttachments = False Then
            Try

                AttachmentsManager.LaunchAttachmentTool(TELTANORSystem.WCFServices.Wrappers.MarshallerObjects.AttachmentDocType._TC, DiNo, Year, Ref)

            Catch ex As Exception
                'This should never happen.
            End Try

        Else

            ' _AttachmentList names the document to show, while _AttachmentSizeList gets an entry
            ' only when the attachment info is editable, and that entry carries the size setting.
            Dim _AttachmentList As New List(Of AttachmemtParms)
            Dim _AttachmentSizeList As New List(Of AttachmemtParms)
            Dim attachments As AttachmemtParms = New AttachmemtParms

            attachments = New AttachmemtParms()
            attachments.DocType = "TC"
            attachments.DocRef = Ref
            _AttachmentList.Add(attachments)

            'TFS 13519: Fixed the background color of the form.
            If attachmentinfo.IsReadOnly = False Then

                ' Padding each setting to 72 characters gives it a fixed width, so the
                ' six-character reads below see spaces rather than a short string.
                Dim ATTCHFS As String = TELTANORClass.ProcessRequestForUSERSEC("ATTCHFS", 1, 70).PadRight(72, " "c)
                Dim ATTFSTC As String = TELTANORClass.ProcessRequestForUSERSEC("ATTFSTC", 1, 70).PadRight(72, " "c)


                attachments = New AttachmemtParms()
                attachments.DocType = "TC"
                attachments.DocRef = Ref


                'TFS 20956
                If Mid(ATTFSTC, 1, 6).Trim <> "" Then
                    attachments.DocSize = CInt(Mid(ATTFSTC, 1, 6).Trim)
                ElseIf IsNumeric(Mid(ATTCHFS, 1, 6).Trim) Then
                    attachments.DocSize = CInt(Mid(ATTCHFS, 1, 6).Trim)
                End If

                _AttachmentSizeList.Add(attachments)

            End If


            Dim AttachmentPurge As String
            ' The dialog's purge option is on only when the first character of the "ATCHSU"
            ' setting is "Y".
            AttachmentPurge = TELTANORClass.ProcessRequestForUSERSEC("ATCHSU", 1, 70).PadRight(72, " "c)

            Cursor.Current = Cursors.WaitCursor
            ' DiNo and Year must be integer strings here, because Convert.ToInt32 throws on
            ' anything else; the Using block disposes the modal dialog once it closes.
            Using dlg As TELTANORSystem.frmAttachments = New TELTANORSystem.frmAttachments(TELTANORClass.UserName, Convert.ToInt32(DiNo), CurrentDistRecord.Name, Convert.ToInt32(Year), _AttachmentList, "APY", Mid(AttachmentPurge, 1, 1) = "Y", True, _AttachmentSizeList)


                dlg.ShowDialog()
            End Using
        End If


    End Sub

End Class
