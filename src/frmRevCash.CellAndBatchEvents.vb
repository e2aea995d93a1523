' Handles the grid, batch-selector, timer and menu events of a data-entry form whose grid rows
' carry an account class, a payment, a check number and a vendor. Account cells can be typed as
' pseudo codes, which are resolved to account classes through a server call by the pseudo-mode and
' validating handlers. These handlers share the form field _CurrentGridRow, which they set to a
' row to return to after a failed resolution or validation, or to -1 after a success.
' tmrGridAcctFocus_Tick reads it to move focus back to that row. In the same way,
' tmrGridVendor_Tick does deferred vendor work for the row and column held in eRowIndex and
' eColumnIndex. Nearly every handler does nothing while the form is in no-data mode.
Imports System.ComponentModel
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.NET.WCFServicesWrapper
Imports CybeLia.GlobalServerCalls

Partial Public Class frmRevCash
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region "Private Variables"

    ' ============= CONSTS ============
    Private Const COLN_ACCTNUMBER As String = "colAcctNumber"
    ''' <summary>
    ''' Account and payment columns are located by name through Columns(name).Index, while other
    ''' columns are addressed through COLI_ index constants.
    ''' </summary>
    Private Const COLN_PAYMENT As String = "colPayment"
    Private Const COLN_CHECKNO As String = "colCheckNo"

    ' ============= VARIABLES ============

    'Grid cell editing pointers

    'Temp variable to hold the Account Class Text for pseudo account class.

#End Region

    ''' <summary>
    ''' Handling this event stops the grid from showing its own data-error dialog.
    ''' </summary>
    Private Sub qgPV_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles qgPV.DataError
        e.Cancel = False
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts for the grid: Tab adds a row, Delete removes one, Space or Enter opens a
    ''' lookup and Alt+A adds a row.
    ''' </summary>
    Private Sub qgPV_KeyUp(sender As Object, e As KeyEventArgs) Handles qgPV.KeyUp
        Try
            If Me._mode = TELTANOREnumerations.DATA_FORM_MODE.enmNoData Then Exit Sub
            If e.KeyCode = Keys.Tab Then
                Dim CurrCol As Integer = Me.qgPV.GetCurrentColumn
                Dim CurrRow As Integer = Me.qgPV.GetCurrentRow
                ' Tabbing out of the 1099 column on the last row adds a new row. For example, with
                ' 3 rows, Tab in that column on row index 2 clicks Add.
                If CurrCol = COLI_1099 AndAlso CurrRow = Me.qgPV.GetTotalRows - 1 Then
                    Me.tsbAddRow.PerformClick()
                End If
            ElseIf e.KeyCode = Keys.Delete Then
                Dim SelRow As Integer = Me.qgPV.GetCurrentRow
                ' Delete removes only a selected row, so pressing Delete while working inside a
                ' single cell does not remove the row.
                If SelRow >= 0 AndAlso Me.qgPV.Rows.Item(SelRow).Selected Then
                    Me.tsbDeleteRow.PerformClick()
                End If
            ElseIf e.KeyCode = Keys.Space OrElse e.KeyCode = Keys.Enter Then
                ' The empty branches act as guards. A lookup opens only when the current column is
                ' a lookup column and the double-click-for-lookup option is checked.
                If Me.qgPV.ColIndex <> COLI_ACCTLOOKUP AndAlso Me.qgPV.ColIndex <> COLI_VENDORLOOKUP Then
                ElseIf mnuOptions_DoubleClickForLookup.CheckState <> CheckState.Checked Then
                ElseIf Me.qgPV.ColIndex = COLI_ACCTLOOKUP Then
                    DoAccountLookupForGrid()
                ElseIf Me.qgPV.ColIndex = COLI_VENDORLOOKUP Then
                    DoVendorLookupForGrid()
                End If
            ElseIf e.Alt AndAlso e.KeyCode = Keys.A Then
                Me.tsbAddRow.PerformClick()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Only writes a trace line. It does no validation and never sets Cancel.
    ''' </summary>
    Private Sub qgPV_ValidateCell(Row As Integer, Column As Integer, Value As String, Cancel As Boolean) Handles qgPV.ValidateCell
        Console.WriteLine("qgPV_ValidateCell")
    End Sub

    ''' <summary>
    ''' Prepares the account-class editor each time it is shown: pseudo mode is reset, the pseudo
    ''' indicator is hidden, the mode-change handler is wired and the recent-accounts list is
    ''' loaded.
    ''' </summary>
    Private Sub qgPV_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles qgPV.EditingControlShowing
        Dim acctclass As TELTANORSystem.GUI.Controls.TELTANORAccountClass
        acctclass = TryCast(e.Control, TELTANORSystem.GUI.Controls.TELTANORAccountClass)

        If acctclass Is Nothing Then
            Return
        End If

        acctclass.PseudoMode = False
        tslPseudoMode.Visible = False

        Try
            ' The grid can reuse the editing control across edits, so the handler is removed
            ' before it is added again to keep a single subscription. RemoveHandler on a delegate
            ' that is not subscribed does nothing.
            RemoveHandler acctclass.PseudoModeChanged, AddressOf HandlePseudoModeChanged
        Catch ex As Exception
        End Try

        Try
            AddHandler acctclass.PseudoModeChanged, AddressOf HandlePseudoModeChanged
        Catch ex As Exception
        End Try

        Try
            ' Gives the editor the same font name and size as the account column's default cell
            ' style.
            acctclass.Font = New Font(Me.qgPV.Columns.Item(COLI_ACCTNUMBER).DefaultCellStyle.Font.Name, Me.qgPV.Columns.Item(COLI_ACCTNUMBER).DefaultCellStyle.Font.SizeInPoints)

            With acctclass
                ' The recent-accounts list is loaded only when it has at least one entry.
                If __mruAccounts Is Nothing OrElse __mruAccounts.Length = 0 Then
                    Return
                End If

                .LoadList(__mruAccounts)
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the account editor switches pseudo mode. Entering pseudo mode clears the editor,
    ''' and leaving it resolves the typed code into an account.
    ''' </summary>
    Private Sub HandlePseudoModeChanged(sender As Object, pseudo As Boolean)
        Try
            If Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.enmNoData Then Exit Sub

            tslPseudoMode.Visible = pseudo

            Dim editControl As TELTANORSystem.GUI.Controls.TELTANORAccountClassEditingControl = TryCast(sender, TELTANORSystem.GUI.Controls.TELTANORAccountClassEditingControl)

            If editControl Is Nothing Then
                Return
            End If

            ' The indicator label has already been set to match the new mode above.
            If pseudo Then
                'going into pseudo mode so clear the text
                _LookupPseudo = ""
                editControl.text = ""
            Else
                'coming out of pseudo mode so try to find account
                Dim sAcct As String = ""
                Dim sLastAcct As String = ""
                ' The trimmed editor text becomes the pseudo code to resolve.
                _LookupPseudo = Trim(editControl.text)
                If _LookupPseudo <> "" Then
                    'lookup pseudo text and if found display account in the cell
                    sAcct = GetResolvedAcctClassFromPseudoCode(EntryPoint._MySocketProxy, TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo, TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear, _LookupPseudo)
                    If String.IsNullOrEmpty(sAcct) Then
                        DisplayStatus("Pseudo code '" & _LookupPseudo & "' could not be resolved")
                        MsgBox("Pseudo code '" & _LookupPseudo & "' could not be resolved", MsgBoxStyle.Critical, "Pseudo code resolution failed")
                        _LookupPseudo = ""

                        Try
                            ' On failure the editor is reset to the preset all-fields account
                            ' format, and the row is recorded so the focus timer can return to it.
                            editControl.text = qacAccount.FormatAcct(qacAccount.FldPresetAllFields)
                            _CurrentGridRow = editControl.EditingControlRowIndex

                        Catch ex As Exception
                        End Try
                        Return
                    Else
                        sLastAcct = qacAccount.FormatAcct(sAcct)
                    End If
                Else
                    'no pseudo lookup key so get last entry
                    sLastAcct = editControl.GetAccountText(TELTANORSystem.GUI.Controls.TELTANORAccountClass.AcctLayout.enmFullAcct)
                End If

                Dim rowIndex As Integer = editControl.EditingControlRowIndex

                If String.IsNullOrEmpty(sLastAcct) Then
                    ' If there is still no account, the cell itself is set to the preset format
                    ' instead of the editor.
                    Me.qgPV.SetCellValue(Me.qgPV.Columns(COLN_ACCTNUMBER).Index, rowIndex, qacAccount.FormatAcct(qacAccount.FldPresetAllFields))
                Else
                    ' On success the return row is cleared to -1 so the focus timer leaves the row
                    ' alone. The resolved account is then committed to the cell with EndEdit.
                    _CurrentGridRow = -1
                    editControl.text = sLastAcct

                    Me.qgPV.EndEdit()
                    Me.qgPV.Focus()
                End If
            End If

        Catch ex As Exception
        Finally
            ' Runs on every exit path, including the early Returns, so no pseudo code carries over
            ' to the next change.
            _LookupPseudo = ""
        End Try

    End Sub

    ''' <summary>
    ''' Validating handler for the account editor in pseudo mode. It resolves the typed code, writes
    ''' the formatted account to the cell and then checks the account class on the server.
    ''' </summary>
    Private Sub HandleAccountClassCellValidating(sender As Object, e As CancelEventArgs)
        Dim methodName As String = "frmRevCash.HandleAccountClassCellValidating[]"

        If Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.enmNoData Then
            Return
        End If

        Dim cbc As TELTANORSystem.GUI.Controls.TELTANORAccountClassEditingControl
        cbc = TryCast(sender, TELTANORSystem.GUI.Controls.TELTANORAccountClassEditingControl)

        ' Does nothing unless the editor is in pseudo mode and holds non-blank text.
        If cbc Is Nothing OrElse cbc.PseudoMode = False Then
            Return
        End If

        Dim sText As String = Trim(cbc.Text)
        If sText = "" Then
            Return
        End If

        'lookup pseudo text and if found display account in the cell
        Dim sAcct As String = GetResolvedAcctClassFromPseudoCode(EntryPoint._MySocketProxy, TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo, TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear, sText)

        ' The return row is cleared before the result is checked. On failure it is set to the
        ' editing row so the focus timer can bring the user back.
        _CurrentGridRow = -1
        If String.IsNullOrEmpty(sAcct) Then
            MsgBox("Pseudo code '" + sText + "' could not be resolved", MsgBoxStyle.Critical, "Pseudo code resolution failed")
            Try
                ' Both paths leave the method. The Try only guards the read of the row index.
                _CurrentGridRow = cbc.EditingControlRowIndex
                Exit Sub
            Catch ex As Exception
            End Try
            Exit Sub
        End If

        Dim flatAcct As String = qacAccount.FormatAcct(sAcct)
        If String.IsNullOrEmpty(flatAcct) Then
            Return
        End If

        Dim ri As Integer = cbc.EditingControlRowIndex
        ' The editor is switched out of pseudo mode before the resolved account is written and the
        ' edit is committed.
        cbc.ToggleAccountMode()

        Me.qgPV.SetCellValue(Me.qgPV.Columns(COLN_ACCTNUMBER).Index, ri, flatAcct)
        Me.qgPV.EndEdit()
        ' Lets pending window messages from EndEdit be processed before the blocking server
        ' validation call.
        Application.DoEvents()

        Try
            Dim sErrMsg As String = ""
            Dim dAmount As Double = 0
            Dim acctInfo As TELTANORSystem.TELTANORNetBase.AccountClassValidator.AccountClassFullValidationInfo = Nothing
            ' Validates the unformatted resolved account under the "RC" code. On failure the
            ' message is shown and the row is recorded for refocus. On success the status line is
            ' cleared.
            If Not ValidateAccountClass(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo, TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear, "RC", sAcct,
                                        sErrMsg, False, dAmount, "-1", acctInfo, methodName) Then
                DisplayStatus(sErrMsg)
                _CurrentGridRow = ri
                Return
            End If
            DisplayStatus("")
            Return
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Draws the binoculars icon on the account lookup button cells. The column text is blanked so
    ''' only the image shows.
    ''' </summary>
    Private Sub qg_CellPainting(sender As Object, e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles qgPV.CellPainting
        'puts the lookup button into the required cell
        If e.ColumnIndex = COLACCTLOOKUPINDEX Then
            PaintBinocsOnGridCellLookupButton(qgPV, e, "icoBINOCULR16")
            CType(Me.qgPV.Columns(COLACCTLOOKUPINDEX), DataGridViewButtonColumn).Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Re-checks a cell after it is validated, handling the account, payment and check-number
    ''' columns each in its own way.
    ''' </summary>
    Private Sub qgPV_CellValidated(sender As Object, e As DataGridViewCellEventArgs) Handles qgPV.CellValidated
        If Me._mode = TELTANOREnumerations.DATA_FORM_MODE.enmNoData Then Exit Sub
        ' _FormIsClosing is set by the Exit handler so that cell checks fired while the form
        ' closes are skipped.
        If _FormIsClosing Then Exit Sub
        Try
            If e.ColumnIndex = Me.qgPV.Columns.Item(COLN_ACCTNUMBER).Index Then
                Try
                    Dim sErrMsg As String = ""
                    Me.qgPV.EndEdit()
                    Me.DisplayStatus("")
                    'Validate a virtual account number or pseudo code until resolved
                    Dim cell As TELTANORSystem.GUI.Controls.TELTANORAccountClassCell = Nothing
                    cell = TryCast(Me.qgPV.Rows.Item(e.RowIndex).Cells.Item(Me.qgPV.Columns.Item(COLN_ACCTNUMBER).Index), TELTANORSystem.GUI.Controls.TELTANORAccountClassCell)
                    If cell IsNot Nothing Then
                        ' Cells still in pseudo mode are left to the pseudo-mode handlers, which
                        ' resolve them.
                        If cell.IsPseudoMode Then Exit Sub
                    End If
                    If Not ValidateAccount(e.RowIndex, sErrMsg, False) Then
                        ' A blank account ("Account missing") puts no message on the status line.
                        If sErrMsg <> "Account missing" Then
                            Me.DisplayStatus("Line " & (e.RowIndex + 1).ToString & ": " & sErrMsg)
                        End If
                    End If
                    Me.DisplayTotalPayment()
                Catch
                End Try
            ElseIf e.ColumnIndex = Me.qgPV.Columns.Item(COLN_PAYMENT).Index Then
                Try
                    Me.qgPV.EndEdit()

                    ' Numeric payment text is stored back as a Decimal, so "12.5" becomes 12.5D.
                    ' Non-numeric text is left as typed.
                    If Not Me.qgPV.Rows.Item(e.RowIndex).Cells.Item(e.ColumnIndex).EditedFormattedValue Is Nothing _
                    AndAlso IsNumeric(Me.qgPV.Rows.Item(e.RowIndex).Cells.Item(e.ColumnIndex).EditedFormattedValue.ToString) Then
                        Dim enteredPayment As Double = CDbl(Me.qgPV.Rows.Item(e.RowIndex).Cells.Item(e.ColumnIndex).EditedFormattedValue.ToString)
                        With Me.qgPV
                            Me.qgPV.SetCellValue(e.ColumnIndex, e.RowIndex, CDec(enteredPayment))
                        End With
                    End If

                    ' The total is recalculated after payment and account edits alike.
                    Me.DisplayTotalPayment()
                Catch
                End Try
            ElseIf e.ColumnIndex = COLI_CHECKNO Then
                Try
                    Dim sMsg As String
                    ' Non-blank, non-numeric text only produces a message. Anything else is parsed
                    ' and stored in fixed-length form.
                    If Not Me.qgPV.Rows.Item(e.RowIndex).Cells.Item(COLI_CHECKNO).EditedFormattedValue Is Nothing _
                    AndAlso Not BlankStringValue(Me.qgPV.Rows.Item(e.RowIndex).Cells.Item(COLI_CHECKNO).EditedFormattedValue.ToString) _
                    AndAlso Not IsNumeric(Me.qgPV.Rows.Item(e.RowIndex).Cells.Item(COLI_CHECKNO).EditedFormattedValue.ToString) Then
                        sMsg = "Line " & (e.RowIndex + 1).ToString & ": The check # (" & Me.qgPV.Rows.Item(e.RowIndex).Cells.Item(COLI_CHECKNO).EditedFormattedValue.ToString & ") must be numeric"
                        Me.DisplayStatus(sMsg)
                    Else
                        Dim i As Integer

                        Dim sCheckNo As String = GetCellValue_String(qgPV, e.RowIndex, -1, COLN_CHECKNO, "")
                        ' If parsing fails, i stays 0, so a blank check number is stored as the
                        ' formatted form of 0.
                        Int32.TryParse(sCheckNo, i)
                        ' The parsed number is passed with width 8 and fill character '0'.
                        Me.qgPV.Rows.Item(e.RowIndex).Cells.Item(COLI_CHECKNO).Value = GetFixedLengthString(i, 8, "0"c, False)
                        Me.DisplayStatus("")
                    End If
                Catch
                End Try
            End If
        Catch
        Finally
            ' Always commits any open edit and restores the default cursors, whichever column was
            ' handled and whatever was thrown.
            Me.qgPV.EndEdit()
            Me.Cursor = Cursors.Default
            Me.qgPV.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Reacts to a batch selection according to form mode, then sets whether the due-date picker
    ''' can be used for the selected batch.
    ''' </summary>
    Private Sub qcbBatchNumber_SelectedIndexChanged(sender As Object, e As EventArgs) Handles qcbBatchNumber.SelectedIndexChanged

        If Not Me._KeepMsg Then Me.DisplayStatus("")
        If Not Me._LoadingValues Then
            If Me._mode = TELTANOREnumerations.DATA_FORM_MODE.enmAddNew Then
                ' In add-new mode, a change of batch marks the form dirty and refreshes which
                ' controls are enabled.
                Me.SetDirtyFlag()
                Me.SetEnabled()
            ElseIf Me._mode = TELTANOREnumerations.DATA_FORM_MODE.enmNoData Then
                '//Try to sync the list item with the text on the name box
                Dim li As Integer = Me.qcbBatchNumber.FindString(String.Concat(Me.qtbBatchNumber.Text, "    ").Substring(0, 4))

                ' If no item matches, the first item is chosen when the list has any items.
                If li = -1 Then
                    If Me.qcbBatchNumber.Items.Count > 0 Then
                        Me.qcbBatchNumber.SelectedIndex = 0
                    End If
                Else
                    Me.qcbBatchNumber.SelectedIndex = li
                End If
            ElseIf Me._mode = TELTANOREnumerations.DATA_FORM_MODE.enmAddByCopy Then
                ' In add-by-copy mode the chosen batch text is copied into the batch number box.
                Me.qtbBatchNumber.Text = Me.qcbBatchNumber.Text
                Me.SetDirtyFlag()
            End If
        End If

        'BatchType X is for all revolving batches and requires a due date
        'so if a user can enter batches other than revolving batches then disable date selection
        qdpPaymentDue.Enabled = False
        qdpPaymentDue.Editable = False
        qdpPaymentDue.DateTextBox.TabStop = False
        If Me.qcbBatchNumber.SelectedIndex >= 0 Then
            Try
                Dim batchTag As GlobalServerCalls.BatchMetaData = TryCast(Me.qcbBatchNumber.ListItemTag(qcbBatchNumber.SelectedIndex), GlobalServerCalls.BatchMetaData)
                If batchTag IsNot Nothing Then
                    If qcbBatchNumber.Visible AndAlso Not Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.enmNoData Then
                        If batchTag.BatchType = "X" And _APDCTLUserSec.Allow_a_Non_Zero_Batch_to_be_the_Revolving_Batch Then ' enable Date selection
                            qdpPaymentDue.Enabled = True
                            qdpPaymentDue.Editable = True
                            qdpPaymentDue.DateTextBox.TabStop = True
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Turns a loosely typed batch number into a list selection, or clears it and reports it when
    ''' there is no match.
    ''' </summary>
    Private Sub qcbBatchNumber_Validating(sender As Object, e As CancelEventArgs) Handles qcbBatchNumber.Validating
        If Me._SkipValidation OrElse Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.enmNoData Then Exit Sub
        Me.DisplayStatus("")
        '//let's try a few things here: if I can't find the entered text, try matching the first entered digits/chars
        '//For example, if they enter 1, and we only have 0001, we should try to bring up 0001
        Dim s As String = Mid(Me.qcbBatchNumber.Text, 1, 4).Trim
        If s <> "" Then
            'If user enters 1 then s = 0001 
            Dim s2 As String = ""
            ' Keeps only the digit characters and pads them on the left to four digits. For
            ' example, "1" becomes "0001" and "A12" becomes "0012".
            For i As Integer = 1 To s.Length
                If IsNumeric(Mid(s, i, 1)) Then
                    s2 = s2 & Mid(s, i, 1)
                End If
            Next
            If s2.Length < 4 Then
                s2 = s2.PadLeft(4, "0")
            End If
            SelectItemByString(Me.qcbBatchNumber, s2, True, True, -1)
            ' Runs the selection logic explicitly after the lookup, so the due-date picker state
            ' follows the new selection.
            Me.qcbBatchNumber_SelectedIndexChanged(Nothing, New System.EventArgs)
            ' When no item matches, the text is cleared and the padded number appears in the
            ' message.
            If qcbBatchNumber.SelectedIndex = -1 Then
                qcbBatchNumber.Text = ""
                DisplayStatus("Batch " & s2 & " not found")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Marks the form ready to process data, then fetches the open batches before loading them into
    ''' the list, in that order.
    ''' </summary>
    Private Sub qcbBatchRefresh_Click(sender As Object, e As EventArgs) Handles qcbBatchRefresh.Click
        If Not Me._KeepMsg Then DisplayStatus("")
        _ReadyToProcessData = True
        GetAllOpenBatches()
        LoadOpenBatches()
    End Sub

    Private Sub qtbBatchNumber_TextChanged(sender As Object, e As EventArgs) Handles qtbBatchNumber.TextChanged
        ' The tooltip shows the full batch text, which may not fit in the box.
        Me.ToolTip1.SetToolTip(Me.qtbBatchNumber, Me.qtbBatchNumber.Text)
    End Sub

    ''' <summary>
    ''' Does the deferred vendor-number handling for the cell recorded in eRowIndex and
    ''' eColumnIndex. The timer is disabled first so each start yields a single run.
    ''' </summary>
    Private Sub tmrGridVendor_Tick(sender As Object, e As EventArgs) Handles tmrGridVendor.Tick
        tmrGridVendor.Enabled = False

        ' Stops unless the recorded cell is in the vendor-number column and its row still exists.
        If eColumnIndex <> COLI_VENDORNUMBER Then Exit Sub
        If eRowIndex < 0 Then Exit Sub
        If eRowIndex > Me.qgPV.GetTotalRows - 1 Then Exit Sub
        Console.WriteLine("tmrGridVendor_Tick:qgPV_CellEndEdit")

        Dim sPrevVendorNum As String
        ' RowVendorNumber is keyed per row and holds the vendor number last loaded for that row.
        ' The collection is created on first use.
        Dim sKey As String = MakeRowVendorNumberKey(eRowIndex)
        sPrevVendorNum = ""
        If RowVendorNumber Is Nothing Then
            RowVendorNumber = New Collection
        End If
        If RowVendorNumber.Contains(sKey) Then
            sPrevVendorNum = RowVendorNumber.Item(sKey).ToString
        End If
        Try
            Dim v As Object = Me.qgPV.GetCellValue(COLI_VENDORNUMBER, eRowIndex)
            ' A blank vendor makes the name cell editable. The name is cleared only if the row
            ' previously had a vendor.
            If v Is Nothing OrElse BlankStringValue(v.ToString) Then
                Dim cell As DataGridViewCell = Me.qgPV.CurrentCell
                Me.qgPV.Rows(eRowIndex).Cells(COLI_VENDORNAME).ReadOnly = False
                If sPrevVendorNum <> "" Then
                    Me.qgPV.SetCellValue(COLI_VENDORNAME, eRowIndex, "")
                    Me.qgPV.Focus()

                End If
                Exit Sub
            Else
                Dim vendor_Num As String = v.ToString
                If vendor_Num.Length = 0 Then Exit Sub
                If BlankStringValue(vendor_Num) Then
                    Me.qgPV.SetCellValue(eColumnIndex, eRowIndex, "")
                    Exit Sub
                End If
                ' A non-numeric vendor gets a status message, an editable name cell and the cell
                ' reopened for editing.
                If Not IsNumeric(vendor_Num) Then
                    Me.DisplayStatus("Line " & (eRowIndex + 1).ToString & ": Vendor Number must be numeric")

                    Me.qgPV.Rows(eRowIndex).Cells(COLI_VENDORNAME).ReadOnly = False
                    Me._KeepMsg = True
                    Me._KeepMsg = False
                    Me.qgPV.BeginEdit(True)
                    Exit Sub
                End If


                ' Short numbers are padded to six digits and written back. For example, "42"
                ' becomes "000042".
                If vendor_Num.Length < 6 Then
                    vendor_Num = vendor_Num.PadLeft(6, "0"c)
                    Me.qgPV.SetCellValue(eColumnIndex, eRowIndex, vendor_Num)
                End If

                ' The vendor row is reloaded only when the number differs from the one last loaded
                ' for that row, which avoids repeated server calls.
                If vendor_Num <> sPrevVendorNum Then
                    If Me._UseTxtLog Then
                        Me.txtLog.Text = Me.txtLog.Text & "going to LoadVendorRow (Timer1_Tick:CellEndEdit)" & vbCrLf
                    End If
                    LoadVendorRow(vendor_Num, eRowIndex, True)
                    If Me._UseTxtLog Then
                        Me.txtLog.Text = Me.txtLog.Text & "back from LoadVendorRow (Timer1_Tick:CellEndEdit)" & vbCrLf
                    End If
                End If
            End If
        Catch ex As Exception
            Console.WriteLine("qgPV_CellEndEdit" & ex.Message)
            MsgBox("error " & ex.Message, , "Timer1_Tick:CellEndEdit")
        End Try


    End Sub

    ''' <summary>
    ''' Moves focus back to the account cell of _CurrentGridRow and selects the editor text so it
    ''' can be retyped. A value of -1, or an index past the last row, leaves focus where it is.
    ''' </summary>
    Private Sub tmrGridAcctFocus_Tick(sender As Object, e As EventArgs) Handles tmrGridAcctFocus.Tick
        With Me.qgPV
            Try
                Dim ci As Integer = .Columns(COLN_ACCTNUMBER).Index
                ' The timer is disabled so the refocus happens once per start.
                Me.tmrGridAcctFocus.Enabled = False
                If Me._CurrentGridRow >= 0 AndAlso Me._CurrentGridRow <= .RowCount - 1 Then
                    If Not .Focused Then
                        .Focus()
                    End If
                    .CurrentCell = .Rows(Me._CurrentGridRow).Cells(ci)
                    .CurrentCell.Selected = True
                    Dim cbc As TELTANORSystem.GUI.Controls.TELTANORAccountClassEditingControl
                    cbc = TryCast(.EditingControl, TELTANORSystem.GUI.Controls.TELTANORAccountClassEditingControl)
                    If Not cbc Is Nothing Then
                        cbc.Show()
                        ' The editor is refilled from the cell value before its text is selected.
                        cbc.Text = .CurrentCell.Value.ToString
                        cbc.SelectAll()
                    End If
                End If
            Catch
            End Try
        End With
    End Sub

    Private Sub mnuFile_Exit_Click(sender As Object, e As EventArgs) Handles mnuFile_Exit.Click, tsbExit.Click
        Me.DisplayStatus("")
        ' Set before CloseForm so that CellValidated events raised during closing are ignored.
        _FormIsClosing = True
        Me.CloseForm()
    End Sub

    ''' <summary>
    ''' Prompts for the override password and compares it with the district's. A match turns on
    ''' override mode, and the mode caption shows " - Override Mode" unless the form is in no-data
    ''' mode.
    ''' </summary>
    Private Sub mnuFile_OverridePW_Click(sender As Object, e As System.EventArgs) Handles mnuFile_OverridePW.Click
        frmOverridePassword.PromptForPassword(Me)
        Dim strInputPW As String = frmOverridePassword.Password
        Dim strOverridePW As String = objDistrict.OveridePwd
        _IsOverrideMode = (strInputPW = strOverridePW)
        If _IsOverrideMode AndAlso Not Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.enmNoData Then
            Me.DisplayMode(Me.Mode, " - Override Mode")
        Else
            Me.DisplayMode(Me.Mode, "")
        End If

        If _IsOverrideMode Then
            ' Override stays on once granted, so the menu item is disabled.
            Me.mnuFile_OverridePW.Enabled = False
            _IsOverrideMode = True
            ' In override mode, the payment cells of rows whose fund status is "BE" are shaded
            ' pink.
            For ri As Integer = 0 To Me.qgPV.RowCount - 1
                If Not Me.qgPV.Rows.Item(ri).Cells.Item(COLI_FUNDSTATUS).Value Is Nothing AndAlso Me.qgPV.Rows.Item(ri).Cells.Item(COLI_FUNDSTATUS).Value.ToString = "BE" Then
                    Me.qgPV.Rows.Item(ri).Cells.Item(COLN_PAYMENT).Style.BackColor = Color.Pink
                End If
            Next
        Else
            MsgBox("Incorrect override password", MsgBoxStyle.Critical, "Override Failed")
        End If
    End Sub

    ''' <summary>
    ''' Switches the form to add-new mode. With unsaved changes the user is asked first: Yes or
    ''' Cancel keeps the current data, and any other answer goes ahead.
    ''' </summary>
    Private Sub mnuOptions_AddNewRC_Click(sender As Object, e As EventArgs) Handles tsbAdd.Click, mnuOptions_AddNewRC.Click
        If _IsDirty Then
            Select Case MessageBox.Show("This data has been changed." & vbCrLf & "Do you wish to stay here so you can save your changes?", "Change to Add Mode", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                Case System.Windows.Forms.DialogResult.Yes, DialogResult.Cancel
                    Exit Sub
            End Select
        End If


        ' The form is cleared before the mode is changed, so add mode starts from empty fields.
        ClearForm()
        SetFormMode(TELTANOREnumerations.DATA_FORM_MODE.enmAddNew)
    End Sub

End Class
