Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmLBInfo
    Inherits System.Windows.Forms.Form

    Private _acctEditorFont As Font

    Private Sub qgLB_EditingControlShowing(ByVal sender As Object, _
       ByVal e As DataGridViewEditingControlShowingEventArgs) Handles qgLB.EditingControlShowing

        With e.Control
            If .GetType Is GetType(System.Windows.Forms.DataGridViewComboBoxEditingControl) Then
                Dim combo As ComboBox = CType(e.Control, ComboBox)
                If combo IsNot Nothing Then
                    ' The grid reuses its editing controls, so the handler is removed before it is
                    ' added. Otherwise each time the editor is shown, another copy of the handler
                    ' would be attached and run again on every selection change.
                    RemoveHandler combo.SelectedIndexChanged, New EventHandler(AddressOf ComboBox_SelectedIndexChanged)
                    AddHandler combo.SelectedIndexChanged, New EventHandler(AddressOf ComboBox_SelectedIndexChanged)
                End If

            ElseIf .GetType Is GetType(TELTANORSystem.GUI.Controls.TELTANORAccountClassEditingControl) Then
                ' Handle extra setup required for account classes
                Dim AcctCtrl As TELTANORSystem.GUI.Controls.TELTANORAccountClass = TryCast(e.Control, TELTANORSystem.GUI.Controls.TELTANORAccountClass)
                ' Ensure each time we gain control that pseudo mode is disabled
                AcctCtrl.PseudoMode = False
                ' Keeps the status strip indicator in step with the pseudo mode that was just
                ' switched off.
                tslPseudoMode.Visible = False
                If AcctCtrl IsNot Nothing Then
                    Try
                        ' Same reuse rule as the combo box: remove first so PseudoModeChanged is
                        ' never handled more than once per change.
                        RemoveHandler AcctCtrl.PseudoModeChanged, AddressOf HandlePseudoModeChanged
                    Catch ex As Exception
                    End Try
                    Try
                        AddHandler AcctCtrl.PseudoModeChanged, AddressOf HandlePseudoModeChanged
                    Catch ex As Exception
                    End Try
                    Try
                        ' Gives the editor the account column's font name and size, so the text
                        ' does not change look when the cell enters edit mode.
                        Dim colFont As Font = qgLB.Columns("colAcctNumber").DefaultCellStyle.Font
                        If _acctEditorFont Is Nothing OrElse _acctEditorFont.Name <> colFont.Name OrElse _acctEditorFont.SizeInPoints <> colFont.SizeInPoints Then
                            _acctEditorFont = New Font(colFont.Name, colFont.SizeInPoints)
                        End If
                        AcctCtrl.Font = _acctEditorFont

                        ' Only update the list values if we have any
                        With AcctCtrl
                            ' The editor's list is loaded only when there are recent accounts. An
                            ' empty or Nothing list leaves the list the control already has.
                            If __mruAccounts IsNot Nothing AndAlso __mruAccounts.Length > 0 Then
                                ' Provide the most recently used list to the control
                                .LoadList(__mruAccounts)
                            End If
                        End With
                    Catch ex As Exception
                    End Try
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Handles the event of the pseudo mode checkbox in the account class changing
    ''' </summary>
    ''' <param name="sender">The account class control sending the event</param>
    ''' <param name="pseudo">True if the control is in pseudo mode; False otherwise</param>
    ''' <remarks></remarks>
    Private Sub HandlePseudoModeChanged(ByVal sender As Object, ByVal pseudo As Boolean)
        ' Includes the new pseudo state so that validation messages raised through
        ' ValidateAccountClass show which transition produced them.
        Dim sMETHOD As String = "frmLBInfo.HandlePseudoModeChanged[" & pseudo.ToString & "]"
        Dim sAccountText As String
        Dim lRow As Integer
        Dim acctEditor As TELTANORSystem.GUI.Controls.TELTANORAccountClassEditingControl

        Try
            DisplayStatus("")

            ' In mode 0 nothing is resolved or written to the grid. Only the status bar has been
            ' cleared.
            If Mode = 0 Then Exit Sub

            tslPseudoMode.Visible = pseudo

            acctEditor = TryCast(sender, TELTANORSystem.GUI.Controls.TELTANORAccountClassEditingControl)
            If acctEditor Is Nothing Then Exit Sub

            ' On entering pseudo mode there is nothing to resolve yet. The Finally block still
            ' clears _LookupPseudo.
            If pseudo Then
                ' Clear member variable so it isn't present in case we try a resolve one time too many
                _LookupPseudo = ""
                Exit Sub
            End If

            ' Handle four distinct situations:
            '   1.  The user had one active, typed in an actual pseudo value below and then cleared the control of the information
            '       by selecting and deleting the text in the control then exited normally (tabbed or clicked outside the control)
            '   2.  Same as 1. but this is our last chance to handle an empty value since the user is about to leave the grid cell
            '   3.  The user typed in the pseudo and didn't stop to look at their drop point list box that appeared in real
            '       time but just had the account typed in as a pseudo value and then tabbed or clicked to leave the control
            '   4.  Same as 3.  but this is our last chance to resolve before a bad pseudo is about to be left in the control.

            'Clicked button out of pseudo mode
            Dim sAcct As String = ""

            ' Obtain the text in its current position (note that the event
            ' is first raised before the change is made.
            _LookupPseudo = Trim(acctEditor.Text)
            ' Typed pseudo text is resolved through the server. With no text, whatever account the
            ' editor holds is used in its short layout instead.
            If _LookupPseudo <> "" Then
                ' We want to resolve the pseudo code and switch the control back into account mode
                sAcct = GlobalServerCalls.GetResolvedAcctClassFromPseudoCode(_MySocketProxy, TELTANORNetBase.TELTANORClass.UserDiNo, TELTANORNetBase.TELTANORClass.UserYear, _LookupPseudo)
                ' A null or empty result means the pseudo code did not resolve.
                If String.IsNullOrEmpty(sAcct) Then
                    ' Note that we cannot switch to the control and show the cell's old value
                    ' because the cell's old value might be empty if we're in add mode and the
                    ' user might be aborting the pseudo code entry to try another one.

                    DisplayStatus("Pseudo code '" & _LookupPseudo & "' could not be resolved")
                    MsgBox("Pseudo code '" & _LookupPseudo & "' could not be resolved", MsgBoxStyle.Critical, "Pseudo code resolution failed")
                    _LookupPseudo = ""
                    ' But for a pseudo code, there are no real dimensions to the account so we cannot determine
                    ' that it belongs on any particular grid, so we set it to a blank account and allow it to be
                    ' changed by the user to serve as an aid to help the user keep track of the pseudo code
                    ' he/she has keyed in.
                    Try
                        ' The cell gets the preset all-fields account, so unresolved pseudo text
                        ' is never left as the cell value. The row is kept in _CurrentGridRow,
                        ' which tmrGridAcctFocus_Tick uses to put focus back on this cell.
                        qgLB.SetCellValue(qgLB.Columns("colAcctNumber").Index, acctEditor.EditingControlRowIndex, qacAccount.FormatAcct(qacAccount.FldPresetAllFields))
                        _CurrentGridRow = acctEditor.EditingControlRowIndex
                    Catch ex As Exception

                    End Try
                    ' Leaving here still runs the Finally block, so _LookupPseudo ends up blank on
                    ' every path.
                    Exit Sub
                Else
                    sAccountText = qacAccount.FormatAcct(sAcct)
                End If
            Else
                sAccountText = acctEditor.GetAccountText(TELTANORSystem.GUI.Controls.TELTANORAccountClass.AcctLayout.Short)
            End If

            ' Assign current row to related attributes
            lRow = acctEditor.EditingControlRowIndex
            ' An empty account text resets the cell to the preset account, and no validation is
            ' run.
            If String.IsNullOrEmpty(sAccountText) Then
                ' Reset the cell value to blank (preset account class)
                qgLB.SetCellValue(qgLB.Columns("colAcctNumber").Index, lRow, qacAccount.FormatAcct(qacAccount.FldPresetAllFields))
            Else
                ' Clear flags for validation
                _CurrentGridRow = -1

                ' Reset control account cell value
                qgLB.SetCellValue(qgLB.Columns("colAcctNumber").Index, lRow, sAccountText)

                Try
                    Dim strValidationMsg As String = ""
                    ' Conduct a general sanity check on this row's account
                    Dim newAcctClass As String = If(String.IsNullOrEmpty(sAcct), acctEditor.GetAccountText(TELTANORSystem.GUI.Controls.TELTANORAccountClass.AcctLayout.WithoutMask), sAcct)
                    ' A failed validation only shows the message and keeps the row for refocus.
                    ' Exceptions from validation are swallowed, and the cell keeps its new value.
                    If Not ValidateAccountClass(TELTANORNetBase.TELTANORClass.UserDiNo, TELTANORNetBase.TELTANORClass.UserYear, "LB", newAcctClass,
                                                strValidationMsg, False, 0, "-1", Nothing,
                                                sMETHOD) Then
                        DisplayStatus(strValidationMsg)
                        ' Need to maintain the current row so we can set focus back for corrections to our location 
                        ' that's given the user the message
                        _CurrentGridRow = lRow
                    End If
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
        Finally
            ' We want to reset the member value in case something got set but we cancelled out of the assignment operation
            ' due to an invalid cell position. It also avoids errors if the entry was abandoned in add mode, the form resets
            ' and then the user uses the same value to enter another pseudo code elsewhere.
            _LookupPseudo = ""
        End Try
    End Sub

    ''' <summary>
    ''' Acts only while the editor is still in pseudo mode as it validates, that is, when the user
    ''' leaves without switching back to account mode. e.Cancel is never set, so the cell can always
    ''' be left. Any return to the row depends on _CurrentGridRow.
    ''' </summary>
    Private Sub HandleAccountClassCellValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If Mode = 0 Then Exit Sub
        Dim sPseudoCode As String = ""
        Dim acctEditor As TELTANORSystem.GUI.Controls.TELTANORAccountClassEditingControl
        acctEditor = TryCast(sender, TELTANORSystem.GUI.Controls.TELTANORAccountClassEditingControl)
        If acctEditor Is Nothing Then Exit Sub

        If acctEditor.PseudoMode Then
            sPseudoCode = Trim(acctEditor.Text)
            If String.IsNullOrEmpty(sPseudoCode) Then
                ' No pseudo value was keyed so nothing to change, just let it leave
                Exit Sub
            Else
                ' Since we found a pseudo code, reset the preserved cell number
                Dim strNewAcct As String = GlobalServerCalls.GetResolvedAcctClassFromPseudoCode(_MySocketProxy, TELTANORNetBase.TELTANORClass.UserDiNo, TELTANORNetBase.TELTANORClass.UserYear, sPseudoCode)
                ' Cleared before resolving, so a row kept from an earlier failure is not refocused
                ' after this one succeeds.
                _CurrentGridRow = -1

                If String.IsNullOrEmpty(strNewAcct) Then
                    MsgBox("Pseudo code '" & sPseudoCode & "' could not be resolved", _
                             MsgBoxStyle.Critical, "Pseudo code resolution failed")

                    ' On failure the cell value is left untouched. Only the row is kept for
                    ' refocus.
                    Try
                        ' Set the current row value
                        _CurrentGridRow = acctEditor.EditingControlRowIndex
                    Catch ex As Exception
                    End Try
                Else
                    Dim strAcctText As String = qacAccount.FormatAcct(strNewAcct)
                    ' If formatting yields an empty string, the editor stays in pseudo mode and
                    ' the cell is not written.
                    If Not String.IsNullOrEmpty(strAcctText) Then
                        ' The row index is read before the editor is switched back to account
                        ' mode, and the cell is written after the switch.
                        Dim lRow As Integer = acctEditor.EditingControlRowIndex
                        acctEditor.ToggleAccountMode()
                        ' Change the cell value
                        qgLB.SetCellValue(qgLB.Columns("colAcctNumber").Index, lRow, strAcctText)
                        Try
                            Dim strValidationMsg As String = ""
                            If Not ValidateAccount(lRow, strValidationMsg) Then
                                DisplayStatus(strValidationMsg)
                                ' Need to maintain the current row so we can set focus back for corrections to our location 
                                ' that's given the user the message
                                _CurrentGridRow = lRow
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub ComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim combo As ComboBox = CType(sender, ComboBox)
            ' Only the 1099 column is checked against the vendor
            If qgLB.ColIndex <> qgLB.Columns("col1099").Index Then Exit Sub
            ' Warns when a non-blank 1099 value other than "N" is chosen for a vendor whose
            ' Ve1099Flag is not "Y". "And" does not short-circuit, so all three parts are
            ' evaluated. A Nothing selection or vendor record throws, the exception is swallowed,
            ' and the status is left as it was.
            If Not CoreRoutines.BlankStringValue(combo.SelectedItem.ToString) And combo.SelectedItem.ToString <> "N" And UcVendorDisplay1.CurrVendorRecord.Value.Ve1099Flag <> "Y" Then
                DisplayStatus("Vendor NOT set up for 1099s")
            Else
                DisplayStatus("")
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ResetGridRowColors()
        Try
            ' Reset all rows before resetting the current one
            If qgLB.RowCount > 0 Then
                Dim row As DataGridViewRow
                Dim indx As Integer
                For Each row In qgLB.Rows
                    ' A row is painted red when the number in the first four characters of any
                    ' _Records entry equals its 1-based position. For example, an entry starting
                    ' "0003" marks the row with Index 2. Any other row gets the plain or
                    ' alternating background to match its parity.
                    If row.Index Mod 2 = 0 Then
                        ' With an empty _Records array, UBound is -1 and the row keeps its current
                        ' color. Any exception, such as a non-numeric prefix, ends the whole pass
                        ' and leaves later rows as they were.
                        For indx = 0 To UBound(_Records)
                            row.DefaultCellStyle.BackColor = qgLB.DefaultCellStyle.BackColor
                            If CInt(Strings.Left(_Records(indx), 4)) = (row.Index + 1) Then
                                row.DefaultCellStyle.BackColor = Color.Red
                                Exit For
                            End If
                        Next
                    Else
                        For indx = 0 To UBound(_Records)
                            row.DefaultCellStyle.BackColor = qgLB.AlternatingRowsDefaultCellStyle.BackColor
                            If CInt(Strings.Left(_Records(indx), 4)) = (row.Index + 1) Then
                                row.DefaultCellStyle.BackColor = Color.Red
                                Exit For
                            End If
                        Next
                    End If
                Next row
            End If
        Catch ex As Exception

        End Try
    End Sub


    Private Sub qcbBatchNumber_SelectedIndexChanged(ByVal sender As System.Object, _
         ByVal e As System.EventArgs) Handles qcbBatchNumber.SelectedIndexChanged


        'Clear error to clear prior for closed batch test below
        DisplayStatus("")

        ' Set Dirty Flag
        If _loadFormDone And Not CoreRoutines.BlankStringValue(qcbBatchNumber.Text) Then
            ' But only set it if we're in a mode; form initialize can cause this event to fire
            If Mode <> 0 Then
                SetDirtyFlag()
            End If
        End If

        ' Add payment due to single batch if necessary
        qdpPaymentDue.Enabled = False
        ' The payment due date is locked every time the batch changes. It is reopened only below,
        ' for a type "X" batch when the user right allows a non-zero revolving batch.
        qdpPaymentDue.Editable = False
        qdpPaymentDue.DateTextBox.TabStop = False
        Dim objBatchData As GlobalServerCalls.BatchMetaData
        If qcbBatchNumber.Visible Then
            If qcbBatchNumber.SelectedIndex >= 0 Then
                Try
                    ' Cast the selected item to a batch object
                    objBatchData = TryCast(qcbBatchNumber.ListItemTag(qcbBatchNumber.SelectedIndex), GlobalServerCalls.BatchMetaData)
                    If _mode <> 0 AndAlso Not objBatchData Is Nothing Then
                        If objBatchData.BatchType = "X" And _APDCTLUserSec.Allow_a_Non_Zero_Batch_to_be_the_Revolving_Batch Then
                            ' Allow payment due date change (for non-zero revolving batches)
                            qdpPaymentDue.Enabled = True
                            qdpPaymentDue.Editable = True
                            qdpPaymentDue.DateTextBox.TabStop = True
                        End If

                        ' A closed batch only produces a warning. The selection is kept.
                        If objBatchData.BatchStatus = "C" Then
                            ' Show error message for closed batch
                            DisplayStatus("Batch " & objBatchData.BatchNumber & " is closed")
                        End If
                    End If
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub

#Region "Toolstrip & Menu Events"
    Private Sub tsbInspect_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbInspect.EnabledChanged, _
    tsbChange.EnabledChanged, _
    tsbDelete.EnabledChanged, _
    tsbSaveandReturn.EnabledChanged, _
    tsbSaveandStay.EnabledChanged
        'This event procedure handles the Enabled property change for
        'either Add, Change, Delete, Inquiry toolstrip buttons.
        'It is executed when the Locks are set in the Mode procedure
        'or within the structure of the form in case of combo mode 4

        'Protect against recursion
        Static Dim bInPropChange As Boolean = False

        ' Setting Enabled below raises EnabledChanged again for the same button. This Static flag,
        ' kept per form instance, makes that nested call do nothing.
        If Not bInPropChange Then
            bInPropChange = True

            Dim toolStripButton As ToolStripButton = CType(sender, ToolStripButton)

            ' Only a button that became enabled is checked. A disabled button stays disabled, and
            ' the menu items are not synced in that case.
            If toolStripButton.Enabled Then
                ' Enabled can only be turned off here, when the application or node is not
                ' writable. It is never turned on.
                toolStripButton.Enabled = (_ApplicationWritable And _NodeWritable)

                ' Add, Change, Delete, Inquiry
                SaveAndStayMenuItem.Enabled = tsbSaveandStay.Enabled
                SaveAndReturnMenuItem.Enabled = tsbSaveandReturn.Enabled
                InspectMenuItem.Enabled = tsbInspect.Enabled
                ChangeMenuItem.Enabled = tsbChange.Enabled
                DeleteRecordMenuItem.Enabled = tsbDelete.Enabled

            End If

            bInPropChange = False

        End If

    End Sub

    Private Sub tsbPrintScreen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbPrintScreen.Click, PrintScreenMenuItem.Click
        PrintForm(Me)
    End Sub

    Private Sub ExitMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitMenuItem.Click
        cmdCentral("Cancel")
    End Sub

    Private Sub tsbDeleteRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbDeleteRow.Click
        If Not qgLB.SelectedRows Is Nothing Then
            If qgLB.SelectedRows.Count >= 1 Then
                If MsgBox("Are you sure you want to delete this row?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm Row Deletion") = MsgBoxResult.Yes Then
                    ' Remove the row from the grid
                    ' Only the first selected row is removed, even when more than one row is
                    ' selected.
                    qgLB.Rows.Remove(qgLB.SelectedRows(0))
                End If
            End If
        End If
    End Sub

    Private Sub PopulateWarrantNumbers()

        Dim objWarrantList As Dictionary(Of String, GlobalServerCalls.WarrantInfo)
        objWarrantList = GlobalServerCalls.GetWarrants(_MySocketProxy,
                                                       New GlobalServerCalls.GetWarrantsRequestBuffer(TELTANORNetBase.TELTANORClass.UserDiNo,
                                                                                                      TELTANORNetBase.TELTANORClass.UserYear,
                                                                                                      "LB",
                                                                                                      _LBData._PVHeaderData.PVHeader.AphdNo))
        With qcbWarrantNo
            .Clear()

            ' The extra info is shown with the box's text right after Clear. It is refreshed below
            ' once a warrant is selected.
            DisplayExtraInfo("not supplied", qcbWarrantNo.Text, "not supplied", "not supplied")

            Dim objWarrantInfo As KeyValuePair(Of String, GlobalServerCalls.WarrantInfo)
            If Not objWarrantList Is Nothing AndAlso objWarrantList.Count > 0 Then
                Dim strWNo As String, strWDesc As String
                For Each objWarrantInfo In objWarrantList
                    strWNo = objWarrantInfo.Key
                    strWDesc = objWarrantInfo.Value.ToString
                    ' Entries with a blank warrant number or a blank description are left out of
                    ' the list.
                    If Not String.IsNullOrEmpty(Trim(strWNo)) AndAlso Not String.IsNullOrEmpty(Trim(strWDesc)) Then
                        ' The description is what the user sees, and the warrant number is the
                        ' item's tag.
                        .AddItem(objWarrantInfo.Value.ToString, objWarrantInfo.Key)
                    End If
                Next

                ' Make the first selection if present
                If .ListCount > 0 Then
                    qcbWarrantNo.SelectedIndex = 0
                End If

                ' Shown again so the extra info reflects the warrant selected at index 0.
                DisplayExtraInfo("not supplied", qcbWarrantNo.Text, "not supplied", "not supplied")
            End If
        End With
    End Sub

    Private Sub qgLB_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles qgLB.RowsAdded
        If _FormIsClosing Or Not _loadFormDone Then Exit Sub    'If we're closing the form or reloading the data then don't process 
        If Not _loadFormDone Then Exit Sub  'Don't let the rows added event trap errors during form load
        Try
            ' Select to be sure we aren't some other state in addition (like allow add)
            If Not qgLB.AllowUserToAddRows Then Exit Sub
            ' Turning AllowUserToAddRows on or off adds or removes the grid's new-row placeholder,
            ' which raises the opposite rows event. When an event acts here, it sets this flag so
            ' that the next row-count event returns without acting. The flag is cleared when it is
            ' consumed.
            If _ignoreRowCountChange Then
                _ignoreRowCountChange = False
                Exit Sub
            Else
                _ignoreRowCountChange = True
            End If
            ' RowCount includes the new-row placeholder, so adding is switched off as soon as any
            ' row is added.
            If qgLB.RowCount >= 1 Then qgLB.AllowUserToAddRows = False
        Catch objException As Exception
        End Try
    End Sub

    Private Sub qgLB_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles qgLB.RowsRemoved
        If _FormIsClosing Or Not _loadFormDone Then Exit Sub    'If we're closing the form or reloading the data then don't process 
        If Not _loadFormDone Then Exit Sub  'Don't let the rows removed event trap errors during form load
        Try
            ' Select to be sure we aren't some other state in addition (like allow del)
            If qgLB.AllowUserToAddRows Then Exit Sub
            ' Paired with the flag in qgLB_RowsAdded. A removal that acts sets it, so the
            ' RowsAdded raised when the placeholder is restored is skipped.
            If _ignoreRowCountChange Then
                _ignoreRowCountChange = False
                Exit Sub
            Else
                _ignoreRowCountChange = True
            End If
            ' Adding is switched back on only when the removal leaves at most one row, the
            ' placeholder included.
            If qgLB.RowCount <= 1 Then qgLB.AllowUserToAddRows = True
        Catch objException As Exception
        End Try
    End Sub

    Private Sub qtbBatchNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qtbBatchNumber.TextChanged
        If _loadFormDone And Mode <> 0 Then
            SetDirtyFlag()
        End If
    End Sub

    Private Sub qtbDiscount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qtbDiscount.TextChanged
        If _loadFormDone And Mode <> 0 Then
            SetDirtyFlag()
        End If
    End Sub

    Private Sub SetAccountQ(ByVal row As Integer)

        Dim strPresetAcct As String = ""

        'Set up preset account for columns
        ' Use normal account size to create a base for the preset account string
        Dim intLength As Integer = objDistrict.AcctclassLen
        ' A blank string of the district's account class length is the fallback preset. It is
        ' replaced by the district preset whenever one is defined.
        strPresetAcct = New String(" "c, intLength)
        ' Set up the account class control but without setting to the current value
        SetUpAccountClass(qacAccount, objDistrict, True)
        If Not qacAccount.CurrGLDSYSDistrict.AcctPreset Is Nothing Then strPresetAcct = qacAccount.CurrGLDSYSDistrict.AcctPreset

        qgLB.Columns("colAcctLookup").Visible = True
        qgLB.SetCellValue(qgLB.Columns("colAcctNumber").Index, row, qacAccount.FormatAcct(strPresetAcct))

    End Sub

    Private Sub qdppaymentdue_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qdpPaymentDue.ValueChanged
        If _loadFormDone And Mode <> 0 Then
            SetDirtyFlag()
        End If
    End Sub
#End Region

#Region " Toolbar Button Click Events"
    Private Sub mnuOptions_GridOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions_GridOutput.Click
        tsbGridOutput.PerformClick()
    End Sub

    Private Sub mnuOptions_Instaprint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions_Instaprint.Click
        tsbInstaprint.PerformClick()
    End Sub

#End Region

    Private Sub tmrGridAcctFocus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrGridAcctFocus.Tick
        With qgLB
            Try
                Dim lColOfInterest As Integer = .Columns.Item("colAcctNumber").Index
                ' The timer is disabled first, so each enabling refocuses the cell at most once,
                ' even if a later step throws.
                tmrGridAcctFocus.Enabled = False
                If _CurrentGridRow >= 0 Then
                    ' The kept row may no longer exist after rows are removed, so it is checked
                    ' against the current row count.
                    If _CurrentGridRow <= (.RowCount - 1) Then
                        If Not .Focused Then .Focus()
                        .CurrentCell = .Rows.Item(_CurrentGridRow).Cells(lColOfInterest)
                        .CurrentCell.Selected = True
                        ' Now activate the appropriate cell control and make it visible
                        Dim objCustomEditor As TELTANORSystem.GUI.Controls.TELTANORAccountClassEditingControl
                        objCustomEditor = TryCast(.EditingControl, TELTANORSystem.GUI.Controls.TELTANORAccountClassEditingControl)
                        If objCustomEditor IsNot Nothing Then
                            objCustomEditor.Show()
                            ' The editor is reloaded from the cell value and its text selected, so
                            ' the user can retype straight away. A Nothing value throws, and the
                            ' exception is swallowed.
                            objCustomEditor.Text = .CurrentCell.Value.ToString
                            objCustomEditor.SelectAll()
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try
        End With
    End Sub
#Region "Save Button processing"
    Private Sub SaveAndReturnMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveAndReturnMenuItem.Click
        ' The first click clears _SaveEnabled, so repeated clicks cannot start a second save. It
        ' is re-armed only by a mouse-up on a save item or a key-up on the form.
        If _SaveEnabled Then
            _SaveEnabled = False
            cmdCentral("SaveandReturn")
        End If
    End Sub

    Private Sub SaveAndStayMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveAndStayMenuItem.Click
        If _SaveEnabled Then
            _SaveEnabled = False
            cmdCentral("SaveandStay")
        End If
    End Sub

    Private Sub Save_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SaveAndReturnMenuItem.MouseUp, SaveAndStayMenuItem.MouseUp, _
    tsbSaveandReturn.MouseUp, tsbSaveandStay.MouseUp
        _SaveEnabled = True
    End Sub

    Private Sub Form_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        _SaveEnabled = True
    End Sub
#End Region
    Private Sub qcbBatchNumber_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qcbBatchNumber.Validating
        Dim sBatch As String
        If Mode = 0 Then Exit Sub

        'Clear Status Bar
        DisplayStatus("")

        ' Builds a four-digit batch key from the first four characters by keeping their digits and
        ' left-padding with zeros. For example, "12 - Misc" gives "12 -", then "12", then "0012".
        ' Text with no digits becomes "0000".
        sBatch = Mid(qcbBatchNumber.Text, 1, 4).Trim()
        'qcbsanitybatch often does not work as events get fired in wrong order on lose :(
        If sBatch <> "" Then
            Dim sBatchNo As String = ""
            Dim idx As Integer
            For idx = 1 To sBatch.Length
                If IsNumeric(Mid(sBatch, idx, 1)) Then
                    sBatchNo &= Mid(sBatch, idx, 1)
                End If
            Next
            If sBatchNo.Length < 4 Then sBatchNo = sBatchNo.PadLeft(4, "0"c)
            SelectItemByString(qcbBatchNumber, sBatchNo, True, True, -1)
            ' Called directly so that the payment-due and closed-batch checks run even when
            ' SelectItemByString leaves the index unchanged.
            qcbBatchNumber_SelectedIndexChanged(Nothing, New EventArgs)
            ' When nothing matches, the typed text is cleared, so no unknown batch stays in the
            ' box.
            If qcbBatchNumber.SelectedIndex = -1 Then
                qcbBatchNumber.Text = ""
                DisplayStatus("Batch " & sBatchNo & " not found")
            End If
        End If
    End Sub


#Region "Enable the grid"
    Private Sub EnableGrid()
        ' Enables the grid when necessary
        Select Case Mode
            Case TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.Add                 'add
                qgLB.Editable = True
                qgLB.Enabled = True
                qgLB.AllowUserToDeleteRows = True
                ToolTip1.SetToolTip(qgLB, "")
            Case TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.Change  'change
                ' In Change mode, the fifth character of LBPYMTUserSec decides whether payment
                ' lines can be edited. Modes other than Add, Change and Inspect leave the grid as
                ' it is.
                If Mid(LBPYMTUserSec, 5, 1) = "Y" Then
                    qgLB.Editable = True
                    qgLB.Enabled = True
                    qgLB.AllowUserToDeleteRows = True
                    ToolTip1.SetToolTip(qgLB, "")
                Else
                    qgLB.Editable = False
                    qgLB.Enabled = False
                    ToolTip1.SetToolTip(qgLB, "Usersec does not allow changes to payment lines")
                End If
            Case TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.Inspect  'inspect
                qgLB.Editable = False
                qgLB.Enabled = False
                ToolTip1.SetToolTip(qgLB, "")
        End Select
    End Sub
#End Region

    Private Sub tsbStopVendorLookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbStopVendorLookup.Click
        tsbStopVendorLookup.Visible = False
        'NOTE: Below is a us control which handles stopping the lookup
        UcVendorDisplay1.StopVendorLookup()
    End Sub

    Private Sub UcVendorDisplay1__Message(ByVal Msg As String) Handles UcVendorDisplay1._Message
        DisplayStatus(Msg)
    End Sub

    Private Sub UcVendorDisplay1__VendorAddressChanged(ByVal VendorAddress As String) Handles UcVendorDisplay1._VendorAddressChanged
        If _loadFormDone Then
            If Mode <> 0 Then
                SetDirtyFlag()
            End If
        End If
    End Sub

    Private Sub UcVendorDisplay1__VendorLookupFinished() Handles UcVendorDisplay1._VendorLookupFinished
        tsbStopVendorLookup.Visible = False
        DisplayStatus("")
    End Sub

    Private Sub UcVendorDisplay1__VendorLookupStarted() Handles UcVendorDisplay1._VendorLookupStarted
        tsbStopVendorLookup.Visible = True
        DisplayStatus("Looking up Vendor ...")
    End Sub

    Private Sub UcVendorDisplay1__VendorNumberChanged(ByVal VendorNumber As String, ByVal vendorType As String) Handles UcVendorDisplay1._VendorNumberChanged
        If _loadFormDone Then
            If Mode <> 0 Then
                SetDirtyFlag()
            End If
        End If

        ' Starts as False, so in Inspect mode, or in Change mode without the right, the grid is
        ' disabled. When the vendor is not valid, the grid is left unchanged.
        Dim blNewValue As Boolean
        'Set new mode for vendor
        DisplayVendorData()
        'Cross edit vendor based on Usersec
        If CBool(VendorValid) Then
            If Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.Add Then
                blNewValue = True
            ElseIf Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.Change Then
                If Mid(LBPYMTUserSec, 5, 1) = "Y" Then
                    blNewValue = True
                End If
            End If

            qgLB.Editable = blNewValue
            qgLB.Enabled = qgLB.Editable

        End If
    End Sub

    Private Sub mnuDefaultColumnOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefaultColumnOrder.Click
        Try
            With qgLB
                .SuspendLayout()
                Dim idx As Integer
                For idx = 0 To .ColumnCount - 1
                    ' Restores each column to its design-time order, with the display position
                    ' equal to the column index.
                    .Columns(idx).DisplayIndex = idx
                Next
                .ResumeLayout()
            End With
        Catch ex As Exception

        End Try
    End Sub
End Class
