' Manages the editing side of a data-entry form whose grid, qgPV, holds one payment line per row
' with account, vendor, payment and fund columns. Form mode (_mode), user rights and the CanEdit
' flag decide which controls are enabled and which toolbar and menu items are available. Account
' and vendor lookups run in a separate lookup component. A background worker polls that component
' for the user's choice and marshals the result back to the UI thread with BeginInvoke. Rows are
' checked by ValidateAccount, and the form also keeps the row numbers, payment total and vendor
' names current. _LoadingValues, _IsAcctLookupDone and the COLI_ column indices are shared by most
' methods here, and LoadGridColumnIndices must run before anything that reads those indices.
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase.AccountClassValidator
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations

Partial Public Class frmRevCash
    Inherits System.Windows.Forms.Form
    Implements IDataForm

    ''' <summary>
    ''' Turns each grid column name into its numeric index and caches it in the COLI_ fields, which
    ''' later code passes to GetCellValue, SetCellValue and Rows().Cells(). It must run after the
    ''' grid's columns exist. If a lookup throws, the exception is swallowed and every index after
    ''' the failing one keeps its previous value.
    ''' </summary>
    Private Sub LoadGridColumnIndices()
        Try
            COLI_ACCTLOOKUP = qgPV.Columns(COLN_ACCTLOOKUP).Index
            COLI_ACCTNUMBER = qgPV.Columns(COLN_ACCTNUMBER).Index
            COLI_VENDORLOOKUP = qgPV.Columns(COLN_VENDORLOOKUP).Index
            COLI_VENDORNUMBER = qgPV.Columns(COLN_VENDORNUMBER).Index
            COLI_VENDORNAME = qgPV.Columns(COLN_VENDORNAME).Index
            COLI_PAYMENT = qgPV.Columns(COLN_PAYMENT).Index
            COLI_CHECKNO = qgPV.Columns(COLN_CHECKNO).Index
            COLI_TRANSDATE = qgPV.Columns(COLN_TRANSDATE).Index
            COLI_1099 = qgPV.Columns(COLN_1099).Index
            COLI_DISCOUNT = qgPV.Columns(COLN_DISCOUNT).Index
            COLI_NETPAYMENT = qgPV.Columns(COLN_NETPAYMENT).Index
            COLI_BDGBAL = qgPV.Columns(COLN_BDGBAL).Index
            COLI_OVERDRAWNAMT = qgPV.Columns(COLN_OVERDRAWNAMT).Index
            COLI_REMAINBAL = qgPV.Columns(COLN_REMAINBAL).Index
            COLI_FUNDSTATUS = qgPV.Columns(COLN_FUNDSTATUS).Index
            COLI_FY = qgPV.Columns(COLN_FY).Index
            ' The use-tax column is optional, so it is tested for Nothing first and COLI_USETAX is
            ' left untouched when the column is absent.
            If qgPV.Columns(COLN_USETAX) IsNot Nothing Then
                COLI_USETAX = qgPV.Columns(COLN_USETAX).Index
            End If
        Catch ex As Exception
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Seeds the account cell of the given row with a template account and makes the lookup column
    ''' visible. By default the template is a blank string of the district's account-class length,
    ''' so a length of 10 gives ten spaces, which FormatAcct then lays out in the account format.
    ''' </summary>
    Private Sub SetAccountQ(row As Integer)
        Dim tempAcct As String
        Dim accountLength As Integer = objDistrict.AcctclassLen
        tempAcct = New String(" "c, accountLength)

        ' Any preset defined for the district replaces the blank template, whatever its length.
        If qacAccount.CurrGLDSYSDistrict.AcctPreset IsNot Nothing Then
            tempAcct = qacAccount.CurrGLDSYSDistrict.AcctPreset
        End If
        If (qgPV.Columns(COLN_ACCTLOOKUP) IsNot Nothing) Then
            qgPV.Columns(COLN_ACCTLOOKUP).Visible = True
        End If
        If qgPV.Columns(COLN_ACCTNUMBER) IsNot Nothing Then
            qgPV.Rows(row).Cells(COLN_ACCTNUMBER).Value = qacAccount.FormatAcct(tempAcct)
        End If

    End Sub

    ''' <summary>
    ''' Runs on a worker thread. It polls the lookup component every 100 ms until a non-blank
    ''' account comes back or _IsAcctLookupDone is set elsewhere, for example when InitLookup fails.
    ''' An exception while reading AccountReturned ends the loop, and the method then takes the
    ''' cancelled path.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        Dim clipText As String = ""
        Do Until (clipText.Trim.Length > 0) Or _IsAcctLookupDone
            Try
                clipText = GLLookupWrapper.AccountReturned
            Catch ex As Exception
                Exit Do
            End Try

            System.Threading.Thread.Sleep(100) 'time in milliseconds
            Application.DoEvents()
        Loop
        ' The flag is reset here so that the next lookup starts its polling loop fresh.
        _IsAcctLookupDone = False

        If (clipText.Trim.Length > 0) Then
            'User has selected an account from the lookup list. 
            Me.BeginInvoke(New Action(Of String)(AddressOf DisplayStatus), "")
            UpdateAccountClass(clipText)
        Else
            'User has canceled the account lookup
            Me.BeginInvoke(New Action(Of String)(AddressOf DisplayStatus), "Account Lookup cancelled")
        End If
    End Sub

    Private Delegate Sub UpdateAcctClassClipText(ByVal clipText As String)
    ''' <summary>
    ''' Queues UpdateClipText on the UI thread and returns at once, so the grid may still be
    ''' unchanged when this method finishes.
    ''' </summary>
    Private Sub UpdateAccountClass(ByVal clipText As String)
        Me.BeginInvoke(New UpdateAcctClassClipText(AddressOf UpdateClipText), clipText)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs on the UI thread with the account the user picked. It writes the formatted account into
    ''' the current row, refreshes the account combo, and reopens the cell for editing so the user
    ''' can keep typing. If the grid has no current row, the choice is dropped, but the stop button
    ''' is still hidden.
    ''' </summary>
    Private Sub UpdateClipText(ByVal clipText As String)
        tsbStopAccountLookup.Visible = False
        Dim clickedRow As DataGridViewRow = qgPV.CurrentRow
        If (clickedRow IsNot Nothing) Then
            qgPV.SetCellValue(COLI_ACCTNUMBER, clickedRow.Index, qacAccount.FormatAcct(clipText))

            PopulateAccountClassCombo(qacAccount, clipText, False)

            qgPV.Focus()
            qgPV.CurrentCell.Selected = True
            qgPV.BeginEdit(True)
        End If

    End Sub

    ''' <summary>
    ''' When the grid is already bound to data, the form closes and asks the main form to open a
    ''' fresh instance with "RC". Otherwise this form switches itself into add mode for the user's
    ''' fiscal year.
    ''' </summary>
    Private Sub cmdAdd()

        If qgPV.DataSource IsNot Nothing Then

            CloseForm()

            EntryPoint._mainForm.cmdAdd("RC")

        Else
            _RCMode = DATA_FORM_MODE.ADD_MODE
            _mode = _RCMode
            _currFY = TELTANORClass.UserYear
            qtbFY.Text = _currFY
            qgPV.AllowAddNew = True
            qgPV.AllowUserToAddRows = True

            ' _mode must be set before these calls, because EnableEditButtons and
            ' EnableControlsForEditing both read it. Save is first disabled and then re-enabled
            ' only if the application is writable.
            EnableSaveButtons(False)
            EnableControlsForEditing(SystemSecurityManager.IsApplicationWritable())
            EnableSaveButtons(SystemSecurityManager.IsApplicationWritable())
        End If
    End Sub

    ''' <summary>
    ''' Colors the combo according to its own Editable property; the editable argument is not read.
    ''' Callers must therefore set Editable first. An editable control gets the system window color,
    ''' and a read-only one gets its own BackColorOnUnEditable.
    ''' </summary>
    Private Sub ColorEditable(ByVal qcb As TELTANORSystem.GUI.Controls.TELTANORComboBox, ByVal editable As Boolean)
        Try
            With qcb
                If .Editable Then

                    .BackColor = System.Drawing.SystemColors.Window
                Else

                    .BackColor = .BackColorOnUnEditable

                End If
            End With
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Text-box version of the same rule. EnableControlsForEditing sets qtbDescription.Editable
    ''' before calling this, which is why the color matches CanEdit.
    ''' </summary>
    Private Sub ColorEditable(ByVal qssctl As TELTANORSystem.GUI.Controls.TELTANORTextBox, ByVal editable As Boolean)
        Try
            With qssctl
                If .Editable Then

                    .BackColor = System.Drawing.SystemColors.Window
                Else

                    .BackColor = .BackColorOnUnEditable

                End If
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Date-picker version; it also colors from the control's own Editable property.
    ''' </summary>
    Private Sub ColorEditable(ByVal qssctl As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2, ByVal editable As Boolean)
        Try
            With qssctl
                If .Editable Then

                    .BackColor = System.Drawing.SystemColors.Window
                Else

                    .BackColor = .BackColorOnUnEditable

                End If
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Text-box-list version with the same Editable-based coloring.
    ''' </summary>
    Private Sub ColorEditable(ByVal qssctl As TELTANORSystem.GUI.Controls.TELTANORTextBoxList, ByVal editable As Boolean)
        Try
            With qssctl
                If .Editable Then

                    .BackColor = System.Drawing.SystemColors.Window
                Else

                    .BackColor = .BackColorOnUnEditable

                End If
            End With
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Mode decides whether the key field and the grid can be edited, while CanEdit controls the
    ''' header fields. The toolbar and menu state is refreshed first.
    ''' </summary>
    Private Sub EnableControlsForEditing(ByVal CanEdit As Boolean)
        '
        ' Enable or disable certain controls depending on the current mode
        '
        ' Note: The specific rules vary from one data form to another

        Try
            EnableEditButtons()
            Select Case _mode
                Case DATA_FORM_MODE.BROWSE_MODE
                    qtbTNXNo.Enabled = False   ' Don't allow user to change _Key
                    If qgPV.CurrentCell IsNot Nothing Then
                        ' A cell still in edit mode is cancelled when the form switches to browse
                        ' mode, so uncommitted typing is discarded. The grid is then disabled and
                        ' re-enabled right after.
                        If qgPV.CurrentCell.IsInEditMode Then
                            qgPV.CancelEdit()
                            qgPV.Enabled = False
                            qgPV.Enabled = True
                        End If
                    End If
                    qgPV.Editable = False

                Case DATA_FORM_MODE.EDIT_MODE
                    qtbTNXNo.Enabled = False
                    qgPV.Editable = True
                Case DATA_FORM_MODE.ADD_MODE
                    ' In add mode the user can type the key only when autonumbering is off.
                    qtbTNXNo.Enabled = Not _AutonumberOn
                    qtbTNXNo.Editable = qtbTNXNo.Enabled
                    qgPV.Editable = True
            End Select
            qcbBatchNumber.Editable = CanEdit
            ' For TransType "B", rows can never be added or deleted, even when CanEdit is True.
            tsbDeleteRow.Enabled = CanEdit And (Not TransType = "B")
            tsbAddRow.Enabled = CanEdit And (Not TransType = "B")
            qdpInvoiceDate.Enabled = CanEdit
            qdpInvoiceDate.Editable = CanEdit
            ' The payment-due date and the discount are forced read-only in every mode, whatever
            ' CanEdit is.
            qdpPaymentDue.Enabled = False
            qdpPaymentDue.Editable = False
            qdpPaymentDue.DateTextBox.TabStop = False

            qtbDescription.Enabled = CanEdit
            qtbDescription.Editable = CanEdit
            ColorEditable(qtbDescription, CanEdit)

            qtbDiscount.Enabled = False
            qtbDiscount.Editable = False
            qtbDiscount.TabStop = False

            UcVendorDisplay1.Editable = CanEdit


        Catch ex As System.Exception

        End Try
    End Sub
    ''' <summary>
    ''' Starts an account lookup for the current grid row. A visible stop button means a lookup is
    ''' already running, so a second one is not started. The method sets up the lookup component,
    ''' opens it with the cell's account, and starts BackgroundWorker2 to wait for the result.
    ''' </summary>
    Private Sub DoAccountLookupForGrid()

        If tsbStopAccountLookup.Visible = False Then

            Console.WriteLine("DoAccountLookupForGrid")
            Cursor.Current = Cursors.WaitCursor

            _SSManager.MessagePanel.Visible = True
            _IsAcctLookupDone = False
            DisplayStatus("Loading Account lookup ...")
            tsbStopAccountLookup.Visible = True

            GLLookupWrapper.DontReturnAcct = False
            GLLookupWrapper.SessionID = TELTANORClass.SessionID
            ' District and year are formatted to two digits. For example, district 7 and year 5
            ' give "07" and "05", and DATAName becomes "AccountEntryList0705". CInt throws if
            ' either value is not numeric.
            GLLookupWrapper.UserDI = String.Format("{0:00}", CInt(objDistrict.No))
            GLLookupWrapper.UserYR = String.Format("{0:00}", CInt(TELTANORClass.UserYear))
            GLLookupWrapper.UserSite = TELTANORClass.UserSite
            GLLookupWrapper.DATAName = "AccountEntryList" & String.Format("{0:00}", CInt(objDistrict.No)) & String.Format("{0:00}", CInt(TELTANORClass.UserYear))

            Dim initLookup As Int32
            Try
                DisplayStatus("Please wait while Account Lookup loads ...")
                initLookup = GLLookupWrapper.InitLookup()
            Catch ex As Exception
                ' If InitLookup throws, the same value that the check below treats as a
                ' cancellation is substituted.
                initLookup = 12321
            Finally

            End Try
            If initLookup = 12321 Then
                _IsAcctLookupDone = True
                DisplayStatus("Account Lookup cancelled")
                tsbStopAccountLookup.Visible = False
                Cursor.Current = Cursors.Default
                Exit Sub
            ElseIf initLookup <> 0 Then
                _IsAcctLookupDone = True
                MsgBox("QSSGLAccountLookup is currently in use - Please close current QSSGLAccountLookup screen")
                DisplayStatus("QSSGLAccountLookup is currently in use - Please close current QSSGLAccountLookup screen")
                tsbStopAccountLookup.Visible = False
                Cursor.Current = Cursors.Default
                Exit Sub
            End If
            Application.DoEvents() 'to prevent freezing/race condition

            ' The flag may have been set while DoEvents was processing messages, in which case the
            ' lookup is abandoned before it is shown.
            If _IsAcctLookupDone = True Then
                DisplayStatus("Account Lookup cancelled")
                Exit Sub
            End If

            ' A DBNull cell opens the lookup without a starting account; otherwise the cell text
            ' is passed in.
            If qgPV.GetCellValue(COLI_ACCTNUMBER, qgPV.GetCurrentRow()) Is DBNull.Value Then

                GLLookupWrapper.ShowLookUp(Nothing)
            Else

                GLLookupWrapper.ShowLookUp(CStr(qgPV.GetCellValue(COLI_ACCTNUMBER, qgPV.GetCurrentRow())))
            End If
            ' If the worker is still busy from an earlier lookup, no new run starts, and the
            ' existing loop picks up this result.
            If BackgroundWorker2.IsBusy = False Then
                BackgroundWorker2.RunWorkerAsync()
            End If
            Cursor.Current = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Accepts a blank entry or a number from 0 up to, but not including, 100; for example "99.5"
    ''' passes and "100" or "-1" are rejected. Only a status message is shown, because e.Cancel is
    ''' never set, so focus still moves on. OrElse stops CDec from running on text that is not
    ''' numeric.
    ''' </summary>
    Private Sub qtbDiscount_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles qtbDiscount.Validating
        If _SkipValidation = True Then
            Exit Sub
        End If
        Dim enteredDiscount As String
        enteredDiscount = Trim(qtbDiscount.Text)
        DisplayStatus("")
        If Not CoreRoutines.BlankStringValue(enteredDiscount) Then
            If Not IsNumeric(enteredDiscount) OrElse CDec(enteredDiscount) >= 100 OrElse CDec(enteredDiscount) < 0 Then
                DisplayStatus("Discount percentage must be blank or a positive number less than 100")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Changes made while values are loaded programmatically (_LoadingValues) or in browse mode do
    ''' not mark the record dirty; any other change does.
    ''' </summary>
    Private Sub qtbTNXNo_TextChanged(sender As Object, e As System.EventArgs) Handles qtbTNXNo.TextChanged
        If _LoadingValues = True Then Exit Sub

        If Me.Mode <> DATA_FORM_MODE.BROWSE_MODE Then
            SetDirtyFlag()

        End If
    End Sub

    ''' <summary>
    ''' A committed cell change marks the record dirty under the same loading and browse-mode rules.
    ''' </summary>
    Private Sub qgPV_CellValueChanged(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgPV.CellValueChanged
        If _LoadingValues = True Then Exit Sub

        If Me.Mode <> DATA_FORM_MODE.BROWSE_MODE Then
            SetDirtyFlag()

        End If
    End Sub


    ''' <summary>
    ''' Removing a row also clears the status line, so a message about the removed row does not
    ''' linger.
    ''' </summary>
    Private Sub qgPV_RowsRemoved(sender As Object, e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles qgPV.RowsRemoved
        If _LoadingValues = True Then Exit Sub

        If Me.Mode <> DATA_FORM_MODE.BROWSE_MODE Then
            DisplayStatus("")
            SetDirtyFlag()


        End If

    End Sub


    ''' <summary>
    ''' Marks the record dirty only while the picker is editable. EnableControlsForEditing always
    ''' makes it non-editable, so with that setting a change here never marks the record dirty.
    ''' </summary>
    Private Sub qdppaymentdue_ValueChanged(sender As Object, e As System.EventArgs) Handles qdpPaymentDue.ValueChanged
        If _LoadingValues = True Then Exit Sub

        If Me.Mode <> DATA_FORM_MODE.BROWSE_MODE Then
            If qdpPaymentDue.Editable Then
                SetDirtyFlag()
            Else
                Exit Sub

            End If
        End If
    End Sub
    ''' <summary>
    ''' Each toolbar button and its menu item are set from the same permission check, so the two
    ''' stay in step. Inspect is enabled only in edit mode, not add mode, while grid import is
    ''' enabled in both add and edit modes.
    ''' </summary>
    Private Sub EnableEditButtons()
        '
        ' Enable or disable the buttons for moving from record to record, etc
        '
        Try
            Dim canAdd As Boolean = CanAddRC()    ' Test rights of current user to add new record

            Dim canChange As Boolean = CanChangeRC()  ' Test rights of current user to change current record

            Dim msg As String = ""
            Dim canDelete As Boolean = CanDeleteRC(msg)

            Dim inEditMode As Boolean = (_mode = DATA_FORM_MODE.EDIT_MODE)   ' Is user in edit mode?

            tsbAdd.Enabled = canAdd
            mnuOptions_AddNewRC.Enabled = tsbAdd.Enabled
            tsbAddFromRC.Enabled = canAdd
            mnuOptions_AddFromRC.Enabled = tsbAddFromRC.Enabled
            tsbChange.Enabled = canChange
            mnuOptions_Change.Enabled = canChange
            tsbDelete.Enabled = canDelete
            mnuOptions_DeleteRC.Enabled = canDelete
            tsbInspect.Enabled = inEditMode
            mnuOptions_Inspect.Enabled = inEditMode

            mnuOptions_GridImport.Enabled = _mode <> DATA_FORM_MODE.BROWSE_MODE
            tsbGridImport.Enabled = _mode <> DATA_FORM_MODE.BROWSE_MODE

        Catch ex As System.Exception

        End Try

    End Sub

    ''' <summary>
    ''' Refreshes the rights-based buttons first, then sets both save buttons and both save menu
    ''' items to enable.
    ''' </summary>
    Private Sub EnableSaveButtons(ByVal enable As Boolean)

        EnableEditButtons()

        tsbSaveandReturn.Enabled = enable
        tsbSaveandStay.Enabled = enable
        mnuOptions_SaveAndReturn.Enabled = enable
        mnuOptions_SaveAndStay.Enabled = enable

    End Sub

    ''' <summary>
    ''' Checks one grid row's account. A blank cell passes at once. Otherwise the method switches
    ''' the editing control out of pseudo mode, then runs the format checks on qacAccount's clip
    ''' text. Unless SkipTheCall is set, it then runs full validation through ValidateAccountClass.
    ''' sMsg holds the reason whenever the result is False.
    ''' </summary>
    Private Function ValidateAccount(ByVal RowIndex As Integer, ByRef sMsg As String, Optional ByVal SkipTheCall As Boolean = False) As Boolean

        Dim sFormattedAccount As String = ""
        Dim GLAcct As String = ""
        Dim logPrefix As String = "frmRevCash.ValidateAccount[" & RowIndex.ToString() & ", " & SkipTheCall.ToString() & "]"

        '
        ' Called during form save processing and validates the
        ' account number of a grid row. Returns true if the 
        ' account is valid.
        '
        sMsg = ""
        With qgPV

            ' EditedFormattedValue is read rather than Value, so text still being typed in the
            ' active cell is checked too.
            If .Rows(RowIndex).Cells(COLI_ACCTNUMBER).EditedFormattedValue Is Nothing OrElse
               .Rows(RowIndex).Cells(COLI_ACCTNUMBER).EditedFormattedValue Is DBNull.Value Then

                ' By definition, a blank account number is ok. Don't do the call.
                Return True

            End If
            '
            ' First ensure that the account cell editing control 
            ' is not still in "Account" mode.
            '
            If .EditingControl IsNot Nothing Then
                Dim acct As TELTANORSystem.GUI.Controls.TELTANORAccountClassEditingControl = TryCast(.EditingControl, TELTANORSystem.GUI.Controls.TELTANORAccountClassEditingControl)
                If acct IsNot Nothing Then
                    If acct.PseudoMode Then
                        acct.ToggleAccountMode()
                    End If
                End If
            End If
            '
            ' Account number cell is either in Sequence mode or we 
            ' switched it back to Account mode. Validate it.
            '
            sFormattedAccount = .Rows(RowIndex).Cells(COLI_ACCTNUMBER).EditedFormattedValue.ToString()
            ' qacAccount serves as a parser here, and its Text is overwritten as a side effect.
            ' The checks below use its ClipText rather than the formatted cell text.
            qacAccount.Text = sFormattedAccount
            GLAcct = qacAccount.ClipText


            ' Complain if no account supplied
            If CoreRoutines.BlankStringValue(GLAcct) Then
                sMsg = "Account missing"
                Return False
            End If

            ' Complain if account format is invalid
            If GLAcct.Contains("?") Or GLAcct.Contains(" ") Then
                sMsg = "Invalid Account format"
                Return False
            End If

            ' For example, with AcctclassLen 12, a 10-character clip text fails with "Account
            ' length must be 12". A longer one passes this check.
            If GLAcct.Length < objDistrict.AcctclassLen Then
                sMsg = _
                    "Account length must be " & _
                    objDistrict.AcctclassLen.ToString
                Return False
            End If

            '
            ' Account number seems to be basically OK. Now perform a more complete
            ' validation to ensure that we only save validated account numbers.
            '
            Dim enc As Double
            Dim fullValidationInfo As TELTANORSystem.TELTANORNetBase.AccountClassValidator.AccountClassFullValidationInfo

            ' Claims validation calls the WCF service and accounts the same account multiple times. We want to skip those.
            If Not (SkipTheCall) Then
                enc = 0
                fullValidationInfo = Nothing
                ' When this call returns False, sMsg already holds the validator's message, so it
                ' is passed straight back to the caller.
                If Not ValidateAccountClass(TELTANORClass.UserDiNo, TELTANORClass.UserYear, "RC", GLAcct, sMsg, False, enc, "-1", fullValidationInfo, logPrefix) Then
                    Return False
                End If
            End If
            '
            ' The account number is currently displaying in sFormattedAccount
            ' In some contexts, they add more stuff to the Account string, like the Vendor number, etc.
            ' Since the account numbers in this grid column are short, we might as well use FormatAcct on them
            ' here.
            '
            PopulateAccountClassCombo(qacAccount, sFormattedAccount, False)

            Return True

        End With

    End Function

    ''' <summary>
    ''' Row headers show 1-based numbers, and the new-row placeholder shows nothing. It must be
    ''' called again after rows are added or removed, because the numbers are not refreshed on their
    ''' own.
    ''' </summary>
    Private Sub DisplayLineNumbers()
        ' Place item number in the row header cell
        Try
            For Each row As DataGridViewRow In qgPV.Rows
                If row.IsNewRow Then

                    row.HeaderCell.Value = ""
                Else

                    row.HeaderCell.Value = (row.Index + 1).ToString()
                End If
            Next

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Adds up the payments of rows whose account is complete; blank or partial accounts are
    ''' skipped. For example, full-account rows of 100.5 and 20 plus a partial-account row of 5
    ''' display "$120.50". The method requires at least 15 columns with the fifteenth one named,
    ''' otherwise "$0.00" is shown.
    ''' </summary>
    Private Sub DisplayTotalPayment()
        ' Display total of payments from grid
        Dim CurrentPayment As Decimal
        Dim TotalPayment As Decimal
        If qgPV.Rows.Count <> 0 Then
            If qgPV.Columns.Count >= 15 Then
                If qgPV.Columns(14).Name <> "" Then
                    Try
                        For Each row As DataGridViewRow In qgPV.Rows
                            ' If either column is missing, Exit Try leaves the loop, and whatever
                            ' has been summed so far is still displayed.
                            If row.Cells(COLN_ACCTNUMBER) Is Nothing OrElse row.Cells(COLN_PAYMENT) Is Nothing Then Exit Try
                            If row.Cells(COLN_ACCTNUMBER).Value IsNot Nothing Then
                                If row.Cells(COLN_PAYMENT).Value IsNot Nothing Then
                                    ' Loading the cell into qacAccount overwrites that control's
                                    ' text as a side effect.
                                    qacAccount.Text = row.Cells(COLN_ACCTNUMBER).Value.ToString
                                    If qacAccount.ClipText <> "" Then
                                        If qacAccount.IsPartialAccountNumber = False Then
                                            ' A payment that cannot be parsed leaves
                                            ' CurrentPayment at 0, so it adds nothing to the
                                            ' total.
                                            Decimal.TryParse(row.Cells(COLN_PAYMENT).Value.ToString, CurrentPayment)
                                            TotalPayment += CurrentPayment
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    Catch ex As Exception

                    End Try
                End If
            End If
        End If
        qtbPaymentTotal.Text = Format(TotalPayment, "$#,##0.00")
    End Sub
    ''' <summary>
    ''' Vendor counterpart of BackgroundWorker2_DoWork. It polls VendorReturned every 100 ms until
    ''' text arrives or IsVendorLookupDone is set, and resets the flag afterwards.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        Dim clipText As String = ""
        Dim addresssNumber As Integer
        Do Until (clipText.Trim.Length > 0) Or IsVendorLookupDone
            Try
                clipText = VendorLookupWrapper.VendorReturned
                addresssNumber = VendorLookupWrapper.VendorAddressNumber
            Catch ex As Exception
                Exit Do
            End Try

            System.Threading.Thread.Sleep(100) 'time in milliseconds
        Loop
        IsVendorLookupDone = False

        If (clipText.Trim.Length > 0) Then
            'User has selected a vendor from the lookup list. 
            DisplayStatus("")
            UpdateVendor(clipText)
        Else
            'User has canceled the vendor lookup
            DisplayStatus("Vendor Lookup cancelled")
        End If
    End Sub

    Private Delegate Sub UpdateVendorTextDelegate(ByVal VendorNumber As String)

    ''' <summary>
    ''' BeginInvoke queues UpdateVendorNumber on the UI thread, and this method returns before it
    ''' runs.
    ''' </summary>
    Private Sub UpdateVendor(ByVal VendorNumber As String)
        'This code allows cross thread call to update the qdbdt vndr lst which is loaded by a different thread. 
        Me.BeginInvoke(New UpdateVendorTextDelegate(AddressOf UpdateVendorNumber), VendorNumber)
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Applies the vendor the user picked to the grid row stored in VendorGridLookupRow. Nothing is
    ''' applied in browse mode or when no row has been recorded.
    ''' </summary>
    Private Sub UpdateVendorNumber(ByVal VendorNumber As String)
        Try
            tsbStopVendorLookup.Visible = False
            _VendorSearchIsDone = False
            ' Called from the event handler for vendor list lookup events.
            If _mode = DATA_FORM_MODE.BROWSE_MODE Then   ' Get out now if user is browsing
                Exit Sub
            End If


            ' Parse the return value
            ' a single line with the vendor number
            ' designation and vendor name and
            ' update the vendor controls with the result
            If Me.VendorGridLookupRow >= 0 Then
                ' Mid takes six characters starting at position 3, so a return value of "AB123456
                ' Smith" gives "123456".
                LoadVendorRow(Mid(VendorNumber, 3, 6), -1, False)
            End If

        Catch ex As System.Exception
            MsgBox("UpdateVendorNumber (" & VendorNumber & ") " & ex.Message)
        End Try
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ' Resetting the row to -1 stops a later lookup result from being written to this row.
        Me.VendorGridLookupRow = -1

    End Sub
    ''' <summary>
    ''' Fills the vendor-name column for every grid row. Each distinct vendor number is fetched from
    ''' the server only once per call, because results are cached in dictVendor. A blank or zero
    ''' vendor gets a name only when TransType is "B". In that case the stored detail description is
    ''' used if the matching detail record has the same vendor, and "Increase Balance" otherwise.
    ''' </summary>
    Private Sub SetGridVendorNames()
        ' Set gridname column from grid vend col
        ' We keep a dictionary to cache results
        Dim dictVendor As New Dictionary(Of String, GlobalServerCalls.VendorRecord)
        Try
            For i As Integer = 0 To qgPV.GetTotalRows() - 1
                If qgPV.GetCellValue(COLI_VENDORNUMBER, i) IsNot Nothing Then
                    Dim vendorNumber As String = qgPV.GetCellValue(COLI_VENDORNUMBER, i).ToString()
                    ' Val turns "000" into 0, so an all-zero vendor number is handled like a blank
                    ' one.
                    If CoreRoutines.BlankStringValue(vendorNumber) = False AndAlso Not Val(vendorNumber) = 0 Then
                        Dim vendor As GlobalServerCalls.VendorRecord
                        If dictVendor.ContainsKey(vendorNumber) Then
                            vendor = dictVendor(vendorNumber)
                        Else
                            vendor = GlobalServerCalls.GetVendorRecord(EntryPoint._MySocketProxy, New GlobalServerCalls.GetVendorRecordParms(TELTANORClass.UserDiNo, vendorNumber))
                            ' A Nothing result is cached as well, so a vendor that was not found
                            ' is not requested again in the same pass.
                            dictVendor.Add(vendorNumber, vendor)
                        End If
                        If vendor Is Nothing Then
                            qgPV.SetCellValue(COLI_VENDORNAME, i, "(vendor not found)")
                        Else
                            qgPV.SetCellValue(COLI_VENDORNAME, i, vendor.Value.Name)
                        End If
                    Else
                        If TransType = "B" Then
                            ' Grid row i is matched to detail record i by position. An index
                            ' beyond the array throws, and the Catch below reports it with a
                            ' message box.
                            If (_RCData._RevCashRCDetailData IsNot Nothing) AndAlso
                            (_RCData._RevCashRCDetailData.Length > 0) AndAlso
                            _RCData._RevCashRCDetailData(i).RevCashRCDetail.Vendor = vendorNumber Then
                                qgPV.SetCellValue(COLI_VENDORNAME, i, _RCData._RevCashRCDetailData(i).RevCashRCDetail.VendorDesc)
                            Else
                                qgPV.SetCellValue(COLI_VENDORNAME, i, "Increase Balance")
                            End If
                        End If
                    End If
                End If
            Next
            ' EndEdit commits the active cell, so the names just written take effect.
            qgPV.EndEdit()
        Catch ex As Exception
            MsgBox("SetGridVendorNames " & ex.Message)
        End Try

    End Sub

End Class
