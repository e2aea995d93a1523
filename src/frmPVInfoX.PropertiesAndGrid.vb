' Adds the form's validation entry point, the handlers that record how the modal message form was
' answered, a collector for validation errors, property wrappers over the batch combo, discount
' box and vendor display control, and the event handlers for the qgPV line grid. A click in the
' lookup column configures GLLookupWrapper, opens the account lookup and starts BackgroundWorker2.
' When an editing control appears, the form hooks handlers to it. Those handlers turn a typed
' pseudo code into a formatted account number when the account cell is validated. Row additions
' and removals renumber the row headers, keep the 80-row status message current, and preset the
' account and use-tax cells for new rows.
Imports System.ComponentModel
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Partial Public Class frmPVInfoX
    Inherits System.Windows.Forms.Form
    Implements IDataForm

    ''' <summary>
    ''' Ignores the data argument and delegates to the form's parameterless ValidateData overload.
    ''' </summary>
    Public Function ValidateData(ByVal data As Object) As Boolean Implements IDataForm.ValidateData
        Return Me.ValidateData()
    End Function

    ''' <summary>
    ''' A cancel sets both the cancelled and responded flags, so the response is recorded without an
    ''' okay.
    ''' </summary>
    Private Sub _MessageForm_Cancelled() Handles _MessageForm.Cancelled
        _MessageFormCancelled = True
        _MessageFormResponded = True
    End Sub

    ''' <summary>
    ''' Closing the message form counts as a cancel only if Okayed has not already fired, so a form
    ''' that was okayed and then closed stays okayed.
    ''' </summary>
    Private Sub _MessageForm_ClosedTheForm() Handles _MessageForm.ClosedTheForm
        If _MessageFormOkayed = False Then
            _MessageFormCancelled = True
            _MessageFormResponded = True
        End If
    End Sub

    ''' <summary>
    ''' Okay sets the okayed and responded flags, which also stops a later ClosedTheForm from
    ''' recording a cancel.
    ''' </summary>
    Private Sub _MessageForm_Okayed() Handles _MessageForm.Okayed
        _MessageFormOkayed = True
        _MessageFormResponded = True
    End Sub

    ''' <summary>
    ''' Indexes outside 0 to Rows.Count - 1 are ignored; with 5 rows, index 5 does nothing.
    ''' CurrentCell is cleared before the grid moves to and selects the requested row.
    ''' </summary>
    Private Sub _MessageForm_SelectRow(ByVal RowIndex As Integer) Handles _MessageForm.SelectRow
        If RowIndex >= 0 AndAlso RowIndex <= Me.qgPV.Rows.Count - 1 Then
            Me.qgPV.CurrentCell = Nothing
            Me.qgPV.GoToRow(RowIndex)
            Me.qgPV.Rows(RowIndex).Selected = True
            ' Focus failures are swallowed, so the row stays selected even if the form cannot come
            ' to the front. The grid takes focus only while it is enabled.
            Try
                Me.BringToFront()
                Me.Focus()
                If Me.qgPV.Enabled Then
                    Me.qgPV.Focus()
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Creates colErrors on first use and can clear it first. Calling with bClear True and no msg
    ''' just empties the collection. Duplicate messages are not checked, and any exception is
    ''' swallowed, so a failed add is silent.
    ''' </summary>
    Private Sub AddValidationError(Optional ByVal LineNo As String = "", Optional ByVal msg As String = "", Optional ByVal title As String = "", Optional ByVal bClear As Boolean = False, Optional ByVal IsHardError As Boolean = False)
        Try
            ' ******************************************************
            ' * If requested, ClearVariables the error collection
            ' ******************************************************
            If colErrors Is Nothing Then colErrors = New Collection
            ' The clear comes before the empty-message exit so that a clear-only call still works.
            If bClear Then colErrors.Clear()

            ' ******************************************************
            ' * Don't add nothing
            ' ******************************************************
            If msg = "" Then Exit Sub

            ' ******************************************************
            ' * Instance a new variable of our
            ' * Validation error type
            ' ******************************************************
            Dim VE As ValidationError
            VE = New ValidationError

            ' ******************************************************
            ' * Add in all the pieces of information
            ' * specific to this error message
            ' ******************************************************
            VE.LineNo = LineNo
            VE.Msg = msg
            VE.Title = title
            VE.IsHardError = IsHardError

            ' ******************************************************
            ' * Add this message to the collection
            ' ******************************************************
            colErrors.Add(VE)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Property to make ScreenDataToRecord Function work
    ''' when called from desktop search table form
    ''' FIELD_NAME - AcctTitle
    ''' </summary>
    Public Property NodeWritable() As Boolean
        Get
            ' Plain backing-field property. It has no side effects on the screen.
            Return _NodeWritable
        End Get
        Set(ByVal value As Boolean)
            _NodeWritable = value
        End Set
    End Property


    'used to display pseudocode in status bar after resolution

#Region "Properties"
    Public Property BatchNumber() As String
        Get
            ' Returns the first four characters of the combo text. For example, "0012 Payroll"
            ' gives "0012", and empty text gives "".
            Return Mid(Me.qcbBatchNumber.Text, 1, 4)
        End Get
        Set(ByVal value As String)
            ' Nothing or a blank value clears both the selection and the text. Both branches raise
            ' the SelectedIndexChanged handler directly with a Nothing sender, so dependent state
            ' refreshes even when the index does not actually change.
            If value Is Nothing OrElse CoreRoutines.BlankStringValue(value) Then
                Me.qcbBatchNumber.SelectedIndex = -1
                Me.qcbBatchNumber.Text = ""
                qcbBatchNumber_SelectedIndexChanged(Nothing, New System.EventArgs)
            Else
                ' The value is trimmed and fixed to four characters with '0' as the fill, so it
                ' lines up with the four-character prefix the getter reads. SelectItemByString
                ' then picks the matching item.
                value = CoreRoutines.GetFixedLengthString(value.Trim, 4, "0"c, False)
                SelectItemByString(Me.qcbBatchNumber, value, True, True, -1)
                qcbBatchNumber_SelectedIndexChanged(Nothing, New System.EventArgs)
            End If

        End Set
    End Property

    Public Property DiscountPct() As Decimal
        Get
            Dim d As Decimal
            ' TryParse leaves d at zero when the text does not parse, so a blank or invalid
            ' discount reads as 0.
            Decimal.TryParse(Me.qtbDiscount.Text, d)
            Return d
        End Get
        Set(ByVal value As Decimal)
            ' Writes the value using the STR_00 format.
            Me.qtbDiscount.Text = Format(value, STR_00)
        End Set
    End Property

    ''' <summary>
    ''' Load record from PVManager.PVRecord, usually selected 
    ''' from preamp screen, and load at Init of control data
    ''' on-screen
    ''' </summary>
    Public Property CurrPVRecord() As PVManager.PVRecord
        Get
            ' Stores the record as given. Nothing here pushes it onto the screen controls.
            Return _currPVRecord
        End Get
        Set(ByVal value As PVManager.PVRecord)
            _currPVRecord = value
        End Set
    End Property

    ''' <summary>
    ''' GlobalServerCalls.VendorRecord (for vendor maintenance)
    ''' </summary>
    Public Property CurrVendorRecord() As GlobalServerCalls.VendorRecord
        Get
            ' The getter returns the vendor display control's own record. The setter hands the
            ' control only the vendor number, so the record read back comes from the control
            ' rather than being the value that was assigned.
            Return Me.UcVendorDisplay1.CurrVendorRecord
        End Get
        Set(ByVal value As GlobalServerCalls.VendorRecord)
            ' A Nothing record, or one without a number, clears the control with "".
            If value Is Nothing OrElse value.Value.No Is Nothing Then
                Me.UcVendorDisplay1.VendorNumber = ""
            Else
                Me.UcVendorDisplay1.VendorNumber = value.Value.No
            End If
        End Set
    End Property

    Public Property VendorAddress() As String
        Get
            Return UcVendorDisplay1.VendorAddress
        End Get
        Set(ByVal value As String)
            UcVendorDisplay1.VendorAddress = value
        End Set
    End Property

    Public Property VendorNumber() As String
        Get
            Return UcVendorDisplay1.VendorNumber
        End Get
        Set(ByVal value As String)
            UcVendorDisplay1.VendorNumber = value
        End Set
    End Property

    Private ReadOnly Property VendorValid() As Boolean
        Get
            ' Validity is decided entirely by UcVendorDisplay1.
            Return Me.UcVendorDisplay1.IsVendorValid
        End Get
    End Property
#End Region


#Region "Grid-qgPV and all it's Cells and Editing Cells"

#Region "PreambleCellEvents"

    Private Sub qgPV_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgPV.CellContentClick
        ' Clicks are ignored until a mode has been set.
        If _mode = Nothing Then Exit Sub

        If e.ColumnIndex = Me.qgPV.Columns(COLN_AcctLookup).Index Then

            ' The lookup needs a vendor. Without one, the user gets a warning and nothing else
            ' happens.
            If Not Me.CurrVendorRecord Is Nothing Then
                Me.Cursor = Cursors.WaitCursor
                Me.qgPV.Cursor = Cursors.WaitCursor
                Me._SSManager.MessagePanel.Visible = True
                Me.DisplayStatus("Loading account lookup")
                ' DoEvents lets the wait cursors and status message paint before the lookup
                ' initialisation runs.
                Application.DoEvents()
                GLLookupWrapper.DontReturnAcct = False
                GLLookupWrapper.SessionID = TELTANORClass.SessionID
                ' CInt followed by the "{0:00}" format pads to two digits; district "3" becomes
                ' "03". DATAName joins the same padded district and year, giving
                ' "AccountEntryList0324" for district 3, year 24.
                GLLookupWrapper.UserDI = String.Format("{0:00}", CInt(objDistrict.No))
                GLLookupWrapper.UserYR = String.Format("{0:00}", CInt(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear))
                GLLookupWrapper.UserSite = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserSite
                GLLookupWrapper.DATAName = "AccountEntryList" & String.Format("{0:00}", CInt(objDistrict.No)) & String.Format("{0:00}", CInt(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear))
                Dim iRes As Integer
                ' An exception from InitLookup is mapped to the same code as a cancel, so it ends
                ' quietly with a status message instead of an error.
                Try
                    iRes = GLLookupWrapper.InitLookup
                Catch ex As Exception
                    iRes = 12321
                End Try

                'Cancel activated
                If iRes = 12321 Then
                    Me.DisplayStatus("Account Lookup canceled")
                    Me.Cursor = Cursors.Default
                    Me.qgPV.Cursor = Cursors.Default
                    Exit Sub
                ElseIf iRes <> 0 Then
                    MsgBox("QSSGLAccountLookup is currently in use - Please close current QSSGLAccountLookup screen")
                    Me.Cursor = Cursors.Default
                    Me.qgPV.Cursor = Cursors.Default
                    Exit Sub
                End If

                Me._SSManager.clearStatusMessage()

                'if there is no value in the AcctNumber column -
                'the cell lookup invokes account lookup without single account pre-population
                If Me.qgPV.GetCellValue(Me.qgPV.Columns(COLN_AcctNumber).Index, Me.qgPV.GetCurrentRow) Is DBNull.Value Then
                    GLLookupWrapper.ShowLookUp(Nothing)
                Else
                    GLLookupWrapper.ShowLookUp(CStr(Me.qgPV.GetCellValue(Me.qgPV.Columns(COLN_AcctNumber).Index, Me.qgPV.GetCurrentRow)))
                End If

                Me.tsbStopAccountLookup.Visible = True

                ' RunWorkerAsync throws if the worker is already running, so a repeated click only
                ' reshows the lookup and does not start a second worker.
                If Not Me.BackgroundWorker2.IsBusy Then
                    Me.BackgroundWorker2.RunWorkerAsync()
                End If
            Else
                MessageBox.Show("Please select a vendor before looking up an account", "Account Lookup", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            End If
        End If
    End Sub
#End Region

#Region "All-Grid-Events"
    Private Sub qgPV_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles qgPV.EditingControlShowing

        Dim ct = e.Control
        ' The dispatch compares exact runtime types, so a subclass of one of these editing
        ' controls matches none of the branches. The grid reuses editing controls, so each handler
        ' is removed before it is added; this keeps a single subscription per control across
        ' edits.
        If ct.GetType Is GetType(DataGridViewComboBoxEditingControl) Then
            Dim ctl As ComboBox = CType(e.Control, ComboBox)
            If ctl IsNot Nothing Then
                RemoveHandler ctl.SelectedIndexChanged, AddressOf GridComboColumnsSelectedIndexChanged
                RemoveHandler ctl.GotFocus, AddressOf GridComboColumnsGotFocus
                RemoveHandler ctl.DropDown, AddressOf GridComboColumnsDropDown
                AddHandler ctl.SelectedIndexChanged, AddressOf GridComboColumnsSelectedIndexChanged
                AddHandler ctl.GotFocus, AddressOf GridComboColumnsGotFocus
                AddHandler ctl.DropDown, AddressOf GridComboColumnsDropDown
            End If
        ElseIf ct.GetType Is GetType(TELTANORTextBoxEditingControl) Then
            Dim txt As TELTANORSystem.GUI.Controls.TELTANORTextBoxEditingControl = CType(e.Control, TELTANORSystem.GUI.Controls.TELTANORTextBoxEditingControl)
            If txt IsNot Nothing Then

                ' Description cells are limited to one line of at most 30 characters. Tabs and
                ' newlines are stripped from pasted text, and key presses are routed to
                ' txtDesc_KeyDown.
                txt.Multiline = False
                txt.StripTabsAndNewlinesFromClipboardText = True

                txt.MaxLength = 30

                RemoveHandler txt.KeyDown, AddressOf txtDesc_KeyDown

                AddHandler txt.KeyDown, AddressOf txtDesc_KeyDown

            End If

        ElseIf ct.GetType Is GetType(TELTANORAccountClassEditingControl) Then
            ' Every new account edit starts in account mode with the pseudo-mode status label
            ' hidden.
            Dim acctclass = TryCast(ct, TELTANORSystem.GUI.Controls.TELTANORAccountClass)
            'setting the pseudomode off initially, and the statusstrip too
            acctclass.PseudoMode = False
            tslPseudoMode.Visible = False


            If acctclass IsNot Nothing Then

                Try
                    RemoveHandler acctclass.Validating, AddressOf HandleAccountClassCellValidating
                    RemoveHandler acctclass.PseudoModeChanged, AddressOf HandlePseudoModeChanged
                Catch
                End Try

                Try
                    AddHandler acctclass.Validating, AddressOf HandleAccountClassCellValidating
                    AddHandler acctclass.PseudoModeChanged, AddressOf HandlePseudoModeChanged
                Catch ex As Exception

                End Try

                Try
                    'setting accountclass font as the font for the gridview
                    acctclass.Font = New Font(Me.qgPV.Columns(COLI_ACCTNUMBER).DefaultCellStyle.Font.Name, Me.qgPV.Columns(COLI_ACCTNUMBER).DefaultCellStyle.Font.SizeInPoints)
                    With acctclass
                        'If the server-wide mru list is missing, exit sub
                        If __mruAccounts Is Nothing OrElse __mruAccounts.Length = 0 Then Exit Sub

                        .LoadList(__mruAccounts)
                    End With
                Catch ex As Exception
                End Try
            End If
        End If

    End Sub

    Private Sub GridComboColumnsGotFocus(ByVal sender As Object, ByVal e As EventArgs)
        ' Forces a white background on focus. Errors are ignored because the sender may not be a
        ' live ComboBox.
        Try : DirectCast(sender, ComboBox).BackColor = Color.White : Catch ex As Exception : End Try
    End Sub

    Private Sub GridComboColumnsDropDown(ByVal sender As Object, ByVal e As EventArgs)
        ' Forces the same white background when the list drops down.
        Try : DirectCast(sender, ComboBox).BackColor = Color.White : Catch ex As Exception : End Try
    End Sub


#End Region


#Region "AccountClassEvents"


    Private Sub HandlePseudoModeChanged(ByVal sender As Object, ByVal pseudo As Boolean)
        Try
            ' The label is not updated while no mode is set. The Finally block still runs on that
            ' early exit, so _LookupPseudo is cleared on every toggle.
            If Me.Mode = Nothing Then Exit Sub

            tslPseudoMode.Visible = pseudo
        Catch
        Finally
            'clear lookuppseudo when pseudo code toggled
            _LookupPseudo = ""
        End Try
    End Sub

    Private Sub HandleAccountClassCellValidating(ByVal sender As Object, ByVal e As CancelEventArgs)
        'check for pseudo code in account number - resolve to account class
        'validate and lookup on exit
        'substituting for account class console

        'changed - objvendor handling added, validating account as well
        If Me._formClosing Then Exit Sub
        ' Validation is skipped while the form is closing or has no mode, and also when the editor
        ' is not in pseudo mode or the text is blank.
        If Me.Mode = Nothing Then Exit Sub

        Dim acctclass = TryCast(sender, TELTANORSystem.GUI.Controls.TELTANORAccountClassEditingControl)
        If acctclass Is Nothing Then Exit Sub

        If CType(acctclass, TELTANORAccountClass).PseudoMode Then
            Dim pseudoCode As String = Trim(acctclass.Text)
            If String.IsNullOrEmpty(pseudoCode) Then Exit Sub

            ' The trimmed pseudo code is resolved on the server for the user's district and year.
            ' An empty result means it could not be resolved.
            Dim objResolvedAcctClass = GlobalServerCalls.GetResolvedAcctClassFromPseudoCode(EntryPoint._MySocketProxy, TELTANORClass.UserDiNo, TELTANORClass.UserYear, pseudoCode)

            ' _CurrentGridRow is reset first, so afterwards it holds a row only when resolution or
            ' account validation failed.
            Me._CurrentGridRow = -1

            Dim strAcctStrReturned As String
            If String.IsNullOrEmpty(objResolvedAcctClass) Then
                MsgBox("Pseudo code '" & pseudoCode & "' could not be resolved", MsgBoxStyle.Critical, Title:="Pseudo code resolution failed")
                Try
                    'reset to pseudocode
                    CType(acctclass, TELTANORAccountClass).ToggleAccountMode()
                    Me._CurrentGridRow = acctclass.EditingControlRowIndex()

                    strAcctStrReturned = Me.qacAccount.FormatAcct(Me.qacAccount.FldPresetAllFields)
                    'since we originally abused the account number, swap it for the original pseudo code that had been entered so that edit restarts in pseudo mode
                    Me.qgPV.SetCellValue(Me.COLI_ACCTNUMBER, Me._CurrentGridRow, pseudoCode)
                Catch ex As Exception
                End Try
            Else
                ' A formatted account that comes back empty leaves both the cell and the editor
                ' mode unchanged.
                strAcctStrReturned = Me.qacAccount.FormatAcct(objResolvedAcctClass)
                'get description and
                If Not String.IsNullOrEmpty(strAcctStrReturned) Then
                    ' The row index is read from the editor before the mode toggle, and the
                    ' formatted account is written to that row.
                    Dim RowIndex As Integer = acctclass.EditingControlRowIndex()
                    CType(acctclass, TELTANORAccountClass).ToggleAccountMode()

                    Me.qgPV.SetCellValue(Me.qgPV.Columns(COLN_AcctNumber).Index, RowIndex, strAcctStrReturned)
                    'now, with account number set in pseudo mode, resolve it to get description
                    Try
                        Dim validationColor As String = ""
                        ' If the resolved account does not validate, the message from
                        ' ValidateAccount is shown in the status bar and the row is recorded in
                        ' _CurrentGridRow.
                        If Not Me.ValidateAccount(RowIndex, validationColor, False) Then
                            Me.DisplayStatus(validationColor)
                            Me._CurrentGridRow = RowIndex
                        End If
                    Catch ex As Exception
                    End Try

                End If
            End If
        End If
    End Sub
#End Region

#Region "Button-Click-Events"

    Private Sub qgPV_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles qgPV.RowsAdded
        ' Row events that fire while the grid is still being built are ignored. That means fewer
        ' than 12 columns, or a first column with no name.
        If Me.qgPV.Columns Is Nothing OrElse
                    Me.qgPV.Columns.Count < 12 OrElse
                    Me.qgPV.Columns(0).Name = "" Then

            Exit Sub
        End If
        Dim acctStr As String
        Dim acctEntryStr As String
        Dim acctDescStr As String
        Dim descEntryStr As String


        'diagnose e.RowIndex - if negative - somehow the launch with preset acct occurred before start account lookup sequence
        If e.RowIndex >= 0 Then


            ' When qacAccount has a title, an existing account value is reformatted in place. A
            ' blank formatted result leaves the cell as it was.
            If Not (Me.qgPV.GetCellValue(Me.qgPV.Columns(Me.COLN_AcctNumber).Index, e.RowIndex) Is Nothing) Then
                If Not (qacAccount.AcctTitle Is Nothing) AndAlso Not CoreRoutines.BlankStringValue(qacAccount.AcctTitle) Then
                    acctStr = Me.qgPV.GetCellValue(Me.qgPV.Columns(Me.COLN_AcctNumber).Index, e.RowIndex).ToString
                    acctEntryStr = Me.qacAccount.FormatAcct(acctStr)
                    If Trim(acctEntryStr) <> "" Then
                        Me.qgPV.SetCellValue(Me.qgPV.Columns(Me.COLN_AcctNumber).Index, e.RowIndex, acctEntryStr)
                    End If
                End If
            Else
                If Not (qacAccount.AcctTitle Is Nothing) AndAlso Not CoreRoutines.BlankStringValue(qacAccount.AcctTitle) Then
                    ' A new row with no account value gets the preset fields formatted as its
                    ' account. If that formats to blank, the row gets FormatAcct("") instead.
                    acctDescStr = Me.qacAccount.FormatAcct("")
                    descEntryStr = Me.qacAccount.FldPresetAllFields
                    acctEntryStr = Me.qacAccount.FormatAcct(descEntryStr)
                    If Trim(acctEntryStr) <> "" Then
                        Me.qgPV.SetCellValue(Me.qgPV.Columns(Me.COLN_AcctNumber).Index, e.RowIndex, acctEntryStr)
                    Else
                        Me.qgPV.SetCellValue(Me.qgPV.Columns(Me.COLN_AcctNumber).Index, e.RowIndex, acctDescStr)
                    End If
                End If
            End If

            Try
                ' Every row header is renumbered from 1, because an insertion shifts the numbers
                ' of all rows below it.
                For iRow As Integer = 0 To Me.qgPV.Rows.Count - 1

                    Me.qgPV.Rows(iRow).HeaderCell.Value = (iRow + 1).ToString
                Next
            Catch ex As Exception
            End Try

            ' More than 80 rows shows the limit message. Otherwise the status is cleared only if
            ' it currently shows that same message, so other status text survives; going from 81
            ' rows to 80 clears it.
            If Me.qgPV.RowCount > 80 Then
                DisplayStatus("Max valid rows = 80")
            Else
                If _SSManager.getStatusMessage = "Max valid rows = 80" Then 'and the statusmessage is max valid rows - then clear it
                    DisplayStatus("")
                End If
            End If

        End If

        ' The 1099 flags are preset even when the row index is negative. The account preset runs
        ' only once a mode is set.
        Preset1099Flags(True)
        If Mode <> Nothing Then PresetAccount(Me.qgPV, Me.qacAccount, Me.COLN_AcctNumber, True)

        Try
            If Not Me.CurrVendorRecord Is Nothing Then
                ' The first use-tax combo item whose first character equals the vendor's UtDftFlag
                ' is written into the new row. For example, a flag of "Y" selects the first item
                ' beginning with "Y".
                Dim UseTaxd As String = Me.CurrVendorRecord.Value.UtDftFlag

                Dim qgcb = CType(Me.qgPV.Columns(Me.qgPV.Columns(COLN_UseTaxFlag).Index), DataGridViewComboBoxColumn)
                For iItem As Integer = 0 To qgcb.Items.Count - 1
                    If Not qgcb.Items.Item(iItem) Is Nothing Then
                        If qgcb.Items.Item(iItem).ToString.Substring(0, 1) = UseTaxd Then
                            Me.qgPV.SetCellValue(Me.qgPV.Columns(COLN_UseTaxFlag).Index, e.RowIndex, qgcb.Items.Item(iItem).ToString)
                            Exit For
                        End If
                    End If
                Next
            End If
            ' Editing starts on the current cell only if that cell is writable and the grid has
            ' focus, so rows added without focus do not open an editor.
            If Not Me.qgPV.CurrentCell Is Nothing AndAlso Not Me.qgPV.CurrentCell.ReadOnly AndAlso Me.qgPV.Focused Then Me.qgPV.BeginEdit(False)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub qgPV_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles qgPV.RowsRemoved
        Try
            ' After a removal, every row header is renumbered from 1 so the numbering stays
            ' contiguous.
            For iRow As Integer = 0 To Me.qgPV.Rows.Count - 1

                Me.qgPV.Rows(iRow).HeaderCell.Value = (iRow + 1).ToString
            Next
        Catch ex As Exception
        End Try

        Try
            ' Applies the same 80-row rule as row addition: the limit message is shown above 80
            ' rows and cleared only when it is the message on display.
            If Me.qgPV.RowCount > 80 Then
                DisplayStatus("Max valid rows = 80")
            Else
                If _SSManager.getStatusMessage = "Max valid rows = 80" Then 'and the statusmessage is max valid rows - then clear it
                    DisplayStatus("")
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub qgPV_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgPV.SelectionChanged
        Try
            ' Delete needs an enabled, editable grid and at least one selected row. Add needs only
            ' an enabled, editable grid.
            Me.tsbDeleteRow.Enabled = Me.qgPV.Enabled AndAlso Me.qgPV.Editable AndAlso Me.qgPV.SelectedRows.Count > 0
            Me.tsbAddRow.Enabled = Me.qgPV.Enabled AndAlso Me.qgPV.Editable
        Catch ex As Exception
        End Try
    End Sub

    Private Sub qg_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles qgPV.CellPainting
        ' Only cells in the lookup column get the binoculars icon. All other cells paint normally.
        If e.ColumnIndex = Me.COLACCTLOOKUPINDEX Then
            PaintBinocsOnGridCellLookupButton(Me.qgPV, e, "icoBINOCULR16")
        End If
    End Sub


#End Region


#End Region



End Class
