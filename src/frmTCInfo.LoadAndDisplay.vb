' Code-behind for the travel claim form that drives its detail grid. Account cells are validated,
' and pseudo codes are turned into account classes through a server call. Row add and remove
' events keep the grid at 40 rows or fewer and renumber it. Load lays out the form for add, change
' or inspect mode, and close confirms unsaved work and saves the layout. Vendor display rebuilds
' the use tax choices and recalculates each row. The flags _FormLoaded and _FormIsClosing gate the
' grid events, _CurrentGridRow marks a row whose account failed, and _ignoreRowCountChange damps
' repeated row-count handling.
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.Databases.GLDSYS

Partial Public Class frmTCInfo
    Inherits System.Windows.Forms.Form

#Region "System Events"

    ''' <summary>
    ''' Gets the account text from the pending pseudo code in _LookupPseudo if there is one,
    ''' otherwise from the editing control. A blank result resets the cell to the formatted preset;
    ''' anything else is written and then validated. The Finally block clears _LookupPseudo on every
    ''' exit, so a pending code is used at most once.
    ''' </summary>
    Private Sub HandleAccountClassCellValidating_NEW(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Try
            ' Inspect mode is read-only, so no account checks run.
            If Mode = DATA_FORM_MODE.INSPECT_MODE Then
                Exit Sub
            End If

            ' Only account class editors are handled; any other cell editor passes through
            ' untouched.
            Dim acctClass As TELTANORAccountClassEditingControl = TryCast(sender, TELTANORAccountClassEditingControl)
            If acctClass Is Nothing Then
                Exit Sub
            End If

            Dim resolvedAcctClass As String = ""
            Dim acctText As String = ""

            ' A pending pseudo code takes precedence over whatever text the control holds.
            If Trim(_LookupPseudo) <> "" Then
                resolvedAcctClass = GlobalServerCalls.GetResolvedAcctClassFromPseudoCode(EntryPoint._MySocketProxy, UserDiNo, UserYear, _LookupPseudo)
                If String.IsNullOrEmpty(resolvedAcctClass) Then
                    DisplayStatus($"Pseudo code '{_LookupPseudo}' could not be resolved")
                    _LookupPseudo = ""
                    ' The failing row is remembered in _CurrentGridRow; reading the row index is
                    ' guarded because the editing control may no longer be attached to a row.
                    Try
                        _CurrentGridRow = acctClass.EditingControlRowIndex
                    Catch ex As Exception
                    End Try
                    Exit Sub
                End If
                ' The resolved class is passed through the account mask before it is shown in the
                ' grid.
                acctText = qacAccount.FormatAcct(resolvedAcctClass)
            Else
                acctText = acctClass.GetAccountText
            End If

            Dim iRow As Integer = acctClass.EditingControlRowIndex
            ' Blank text puts back the all-fields preset in the account's format, and no
            ' validation is done for an empty account.
            If String.IsNullOrEmpty(acctText) Then
                qgTC.SetCellValue(Me.qgTC.Columns("colAcctNumber").Index, iRow, qacAccount.FormatAcct(qacAccount.FldPresetAllFields))
                Exit Sub
            Else
                ' The failure marker is cleared before validating, and it is set to this row again
                ' only if ValidateAccount returns False with a message.
                _CurrentGridRow = -1
                qgTC.SetCellValue(Me.qgTC.Columns("colAcctNumber").Index, iRow, acctText)
                Try
                    Dim msg As String = ""
                    If Not ValidateAccount(iRow, msg) Then
                        DisplayStatus(msg)
                        _CurrentGridRow = iRow
                    End If
                Catch ex As Exception
                End Try
                Exit Sub
            End If
        Catch ex As Exception
        Finally
            _LookupPseudo = ""
        End Try
    End Sub

    ''' <summary>
    ''' Acts only while the control is in pseudo mode: it resolves the typed code on the server.
    ''' Failure shows a message box rather than the status bar; success switches the control back to
    ''' account mode and writes the formatted account into the cell. An empty formatted result
    ''' leaves the cell unchanged.
    ''' </summary>
    Private Sub HandleAccountClassCellValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If _mode <> DATA_FORM_MODE.INSPECT_MODE Then
            Dim acctClass As TELTANORAccountClassEditingControl = TryCast(sender, TELTANORAccountClassEditingControl)
            If acctClass Is Nothing Then Exit Sub

            If acctClass.PseudoMode Then
                Dim pseudoCode As String = Trim(acctClass.Text)
                If Not String.IsNullOrEmpty(pseudoCode) Then

                    Dim resolvedAcctClass As String = GlobalServerCalls.GetResolvedAcctClassFromPseudoCode(EntryPoint._MySocketProxy, UserDiNo, UserYear, pseudoCode)
                    ' The marker is reset before either branch, so only a failed lookup or a
                    ' failed validation below sets it again.
                    _CurrentGridRow = -1
                    If String.IsNullOrEmpty(resolvedAcctClass) Then
                        MsgBox("Pseudo code '" & pseudoCode & "' could not be resolved", MsgBoxStyle.Critical, "Pseudo code resolution failed")
                        Try
                            _CurrentGridRow = acctClass.EditingControlRowIndex
                        Catch ex As Exception

                        End Try
                    Else
                        Dim formattedText As String = qacAccount.FormatAcct(resolvedAcctClass)
                        If Not String.IsNullOrEmpty(formattedText) Then
                            Dim iRow As Integer = acctClass.EditingControlRowIndex
                            ' The control leaves pseudo mode before the cell value is written, so
                            ' the formatted account is not treated as another pseudo code.
                            acctClass.ToggleAccountMode()
                            qgTC.SetCellValue(Me.qgTC.Columns("colAcctNumber").Index, iRow, formattedText)
                            Try
                                Dim msg As String = ""
                                If Not ValidateAccount(iRow, msg) Then
                                    DisplayStatus(msg)
                                    _CurrentGridRow = iRow
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' _isGridMouseDown is True while a mouse button is held over the grid and False again on
    ''' release.
    ''' </summary>
    Private Sub qgTC_MouseDown(sender As Object, e As MouseEventArgs) Handles qgTC.MouseDown
        _isGridMouseDown = True
    End Sub
    Private Sub qgTC_MouseUp(sender As Object, e As MouseEventArgs) Handles qgTC.MouseUp
        _isGridMouseDown = False
    End Sub

    ' 830 Returns Changes
    ' Adding and Removing rows in grid
    Private Sub qgTC_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles qgTC.RowsAdded
        ' Rows added while the form is still loading or already closing are ignored; _FormLoaded
        ' only turns True at the very end of Load.
        If _FormIsClosing Or Not _FormLoaded Then Exit Sub
        Try
            ' In add mode a new row starts with an account of blanks as long as the district's
            ' account class length, run through the account mask; for a length of 12 that is 12
            ' spaces in mask form.
            If Mode = DATA_FORM_MODE.ADD_MODE Then ' add mode
                ' 830 changes to stay in the pay the same account when adding rows 
                If qgTC.Columns.Count > 1 And e.RowIndex >= 0 Then
                    Dim strPresetAccount As String = ""
                    Dim iMaxLen As Integer = objDistrict.AcctclassLen
                    strPresetAccount = New String(" "c, iMaxLen)
                    ' Guards against the row index being beyond the rows that actually exist.
                    If qgTC.Rows.Count > e.RowIndex Then
                        qgTC.SetCellValue(C_COL_ACCTNUMBER, e.RowIndex, qacAccount.FormatAcct(strPresetAccount))
                    End If
                End If
            End If
            ' Only the last row gets its 1099 value preset here; earlier rows already have theirs.
            Preset1099Flags(True)
            ' alter the datagrid property to allow additions if needed
            If Not qgTC.AllowUserToAddRows Then Exit Sub
            ' Changing AllowUserToAddRows can add or remove the new-row placeholder and raise this
            ' event again; the flag makes that follow-up call return at once.
            If _ignoreRowCountChange = True Then
                _ignoreRowCountChange = False
                Exit Sub
            End If

            _ignoreRowCountChange = True
            ' RowCount includes the placeholder row while additions are allowed, so reaching 40
            ' switches further additions off.
            qgTC.AllowUserToAddRows = qgTC.RowCount < 40
            ' Row numbers are rebuilt after every effective change so they stay consecutive.
            ReNumberRows()
        Catch ex As ArgumentOutOfRangeException
        Catch ex As Exception
        End Try

    End Sub

    Private Sub qgTC_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles qgTC.RowsRemoved
        If _FormIsClosing Or Not _FormLoaded Then Exit Sub
        Try
            ' Renumbering comes first so the remaining rows are consecutive before the 40-row
            ' limit is checked again.
            ReNumberRows()
            ' alter the datagrid property to allow additions if needed
            qgTC.AllowUserToAddRows = qgTC.RowCount < 40
            ' While additions remain allowed nothing more is done; otherwise the same one-shot
            ' flag as in RowsAdded is toggled.
            If qgTC.AllowUserToAddRows Then Exit Sub
            If _ignoreRowCountChange Then
                _ignoreRowCountChange = False
                Exit Sub
            End If
            _ignoreRowCountChange = True
        Catch ex As Exception
        End Try

    End Sub

#End Region
    ''' <summary>
    ''' With unsaved changes the user must confirm. Cancelling keeps the form open with validation
    ''' active. Otherwise the form is marked as closing, validation is skipped and the form is
    ''' hidden before it is torn down.
    ''' </summary>
    Private Sub frmTCInfo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If _isDirty AndAlso Not ConfirmClose("Travel Claim (TC)") Then
            _SkipValidation = False
            e.Cancel = True
            _FormIsClosing = False
        Else
            _FormIsClosing = True
            _SkipValidation = True
            Me.Visible = False
        End If

    End Sub

    Private Sub frmTCInfo_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' WorkerSupportsCancellation is set first because CancelAsync throws when the worker does
        ' not support cancellation.
        If BackgroundWorker2.IsBusy AndAlso Not BackgroundWorker2.CancellationPending Then
            BackgroundWorker2.WorkerSupportsCancellation = True
            BackgroundWorker2.CancelAsync()
        End If
        With _TCData
            ' save the width of the datagrid based on user's resize action
            ' 342
            If WindowState = FormWindowState.Normal Then
                Try
                    SaveColumnWidthsLocSize(Me, qgTC, .frmTCColumnWidths, .frmTCLocSize, Nothing, Nothing)
                Catch ex As Exception
                End Try
            Else
                Try
                    Dim strdummy As String = ""
                    SaveColumnWidthsLocSize(Me, qgTC, .frmTCColumnWidths, strdummy, Nothing, Nothing)
                Catch ex As Exception
                End Try
            End If

        End With

        ' Set again here so that any grid events raised during teardown are ignored.
        _FormIsClosing = True
        Try
            RemoveHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception

        End Try

        ' 1174
        WindowMenu_Add(Me, "", True)
    End Sub

#Region "Loading"
    ''' <summary>
    ''' Builds the form in a set order: account class setup, saved layout, mode-specific controls,
    ''' menu states, event delegates, warrant list, column sizing, totals and panel layout.
    ''' _FormLoaded is set and the dirty flag is cleared only at the end, so filling the form counts
    ''' neither as user edits nor as grid row changes.
    ''' </summary>
    Private Sub frmTCInfo_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        SetUpAccountClass(qacAccount, GetDistrict(UserDiNo, UserYear), True)

        _originalTCData = _TCData
        With _TCData
            Try
                SetupColumnsLocSize(Me, qgTC, .frmTCColumnWidths, .frmTCLocSize, Nothing, Nothing)
            Catch ex As Exception
            End Try
        End With

        _booCheckVendorNumber = False
        _IsOverrideMode = False
        ' The override password menu is enabled only when the district has a non-blank override
        ' password.
        Me.OverridePWMenuItem.Enabled = IIf(BlankStringValue(objDistrict.OveridePwd), False, True)

        'put in formats for grid - set the status rows and format 
        'the masked text boxes
        SetUpStatusStrips()
        ' assign ToolTip text to the button images
        SetupIcons()
        ' With a batch environment the user picks from a combo of open batches; without one, both
        ' batch inputs are hidden and only the explanatory label is shown.
        If _BatchData.booEnvironmentSet Then
            GetOpenBatches()
            Me.qcbBatchRefresh.Visible = True
            Me.qcbBatchNumber.Visible = True
            Me.qtbBatchNumber.Visible = False
            Me.lblBatchEnvironment.Visible = False
        Else
            Me.qcbBatchRefresh.Visible = False
            Me.qcbBatchNumber.Visible = False
            Me.qtbBatchNumber.Visible = False
            Me.lblBatchEnvironment.Visible = True
        End If

        ' The grid can be edited only when the vendor is valid and the form is not in inspect
        ' mode.
        qgTC.Editable = VendorValid AndAlso Mode <> DATA_FORM_MODE.INSPECT_MODE
        _AutonumberOn = GlobalServerCalls.IsAutonumberOn(UserDiNo, UserYear, "TC", "TCPYMT")
        If Mode = DATA_FORM_MODE.ADD_MODE Then
            ' With auto-numbering on, the invoice number is assigned elsewhere, so its box is
            ' disabled.
            Me.qtbInvoiceNo.Enabled = Not _AutonumberOn
            qdpPaymentDue.ClearDate()
            DisplayExtraInfo("not supplied", "not supplied", "", "not supplied")
            lblAuditInfo.Visible = False
            qdpInvoiceDate.ClearDate()
            ' The invoice date defaults to the global software date unless that date is zero. With
            ' the forced-date option the date is set to it and locked.
            If isZeroDate(__GlobalSoftwareDate) Then
                qdpInvoiceDate.ClearDate()
            Else
                qdpInvoiceDate.Value = __GlobalSoftwareDate
            End If
            If _BCUPDTUserSec.ProgramOptionForceDate Then
                qdpInvoiceDate.Enabled = False
                qdpInvoiceDate.Value = __GlobalSoftwareDate
            End If

            ' A new claim has no neighbouring records, so the navigation buttons are hidden and
            ' the account lookup column is shown.
            tsSeparator1.Visible = False
            tsbFirst.Visible = False
            tsbPrevious.Visible = False
            tsbNext.Visible = False
            tsbLast.Visible = False
            qgTC.Columns(C_COL_ACCTLOOKUP).Visible = True

            tsbDeleteRow.Enabled = _ApplicationWritable
            tsbDelete.Enabled = False
            tsbChange.Enabled = False
            tsbInspect.Enabled = False
            qgTC.AllowAddNew = True
            qgTC.AllowUserToAddRows = True
            qgTC.AllowUserToDeleteRows = True

            cmdPaymentInformation(Mode)
            ' Detail data is cleared before the grid is rebuilt from it, so a new claim starts
            ' with no detail rows from an earlier record.
            _TCData._PVDetailData = Nothing
            GetProgramOption()

            'Fix SDBE 1508
            _TCData.AddPVDetailDataToGrid()
            ShowTCDetailResults()

            qgTC.EndEdit()
            SetAccountQ(0)

        ElseIf Mode = DATA_FORM_MODE.CHANGE_MODE Then

            ' Change mode allows Save and Stay only, and rows can still be added or deleted even
            ' though AllowAddNew is off.
            lblAuditInfo.Visible = True
            tsSeparator1.Visible = False
            tsbFirst.Visible = False
            tsbPrevious.Visible = False
            tsbNext.Visible = False
            tsbLast.Visible = False
            qgTC.Columns(C_COL_ACCTLOOKUP).Visible = True
            tsbDeleteRow.Enabled = False
            tsbSaveandStay.Enabled = _ApplicationWritable
            tsbSaveandReturn.Enabled = False
            tsbDelete.Enabled = False
            tsbChange.Enabled = False
            tsbInspect.Enabled = True
            qgTC.AllowAddNew = False
            qgTC.AllowUserToAddRows = True
            qgTC.AllowUserToDeleteRows = True
            cmdPaymentInformation(Mode)

            EnableDelete()
        Else
            ' Inspect mode hides the lookup column and blocks all row edits; only change and
            ' delete can be offered.
            lblAuditInfo.Visible = True
            qgTC.Columns(C_COL_ACCTLOOKUP).Visible = False
            tsbDeleteRow.Enabled = False
            tsbSaveandStay.Enabled = False
            tsbSaveandReturn.Enabled = False
            EnableChange()
            tsbInspect.Enabled = False
            qgTC.AllowAddNew = False
            qgTC.AllowUserToAddRows = False
            qgTC.AllowUserToDeleteRows = False
            cmdPaymentInformation(Mode)
            EnableDelete()
        End If

        ' 1114
        FirstRecordMenuItem.Visible = tsbFirst.Visible
        PreviousRecordMenuItem.Visible = tsbPrevious.Visible
        NextRecordMenuItem.Visible = tsbNext.Visible
        LastRecordMenuItem.Visible = tsbLast.Visible
        InspectMenuItem.Enabled = tsbInspect.Enabled
        ChangeMenuItem.Enabled = tsbChange.Enabled
        DeleteRecordMenuItem.Enabled = tsbDelete.Enabled
        SaveAndStayMenuItem.Enabled = tsbSaveandStay.Enabled
        SaveAndReturnMenuItem.Enabled = tsbSaveandReturn.Enabled

        ' Set before the delegates are registered, so handlers that fire during the rest of Load
        ' can do their work.
        _ReadyToProcessData = True

        'register events here
        RegisterEventDelegates()

        ChangeMenuItem.Enabled = Me.tsbChange.Enabled
        GetUserSecurity()

        PopulateWarrantNumbers()

        ' In change and inspect modes, each distinct non-blank warrant number from the detail rows
        ' is added to the combo once, with duplicates skipped.
        If Mode <> DATA_FORM_MODE.ADD_MODE Then
            If Not _TCData._PVDetailData Is Nothing Then
                For jdx As Integer = 0 To UBound(_TCData._PVDetailData)
                    Dim wrntNumber As String = ""
                    wrntNumber = _TCData._PVDetailData(jdx).PVDetail.ApdtWrNo

                    If Not BlankStringValue(wrntNumber) Then
                        If Not Me.qcbWarrantNo.Items.Contains(wrntNumber) Then
                            Me.qcbWarrantNo.Items.Add(wrntNumber)
                        End If
                    End If
                Next
            End If
        End If


        'Let's add the 00000000 warrant number for future payments 
        If Not Me.qcbWarrantNo.Items.Contains("00000000") Then
            ' Because this entry is appended after the rest, index 0 selects the first warrant
            ' from the data or lists when one exists.
            Me.qcbWarrantNo.Items.Add("00000000")
        End If

        If Me.qcbWarrantNo.Items.Count > 0 Then
            Me.qcbWarrantNo.SelectedIndex = 0
        End If

        ' The second argument carries the selected warrant only when an existing claim is shown.
        If Mode <> DATA_FORM_MODE.ADD_MODE Then
            DisplayExtraInfo("not supplied", Me.qcbWarrantNo.Text, "not supplied", "not supplied")
        Else
            DisplayExtraInfo("not supplied", "", "not supplied", "not supplied")
            DisplayExtraInfo("not supplied", "not supplied", "", "not supplied")
        End If

        'attemp to check LBL001 issue with account class and godzilla

        Try
            With qgTC
                ' The account column is widened to at least the width measured by
                ' GetGridColumnHeaderTextWidth plus 20; for a measured 90, any column narrower
                ' than 110 becomes 110.
                If (.Columns IsNot Nothing) AndAlso (Not (.Columns("colAcctNumber") Is Nothing)) Then
                    Dim minAcctLblWidth As Integer
                    minAcctLblWidth = GetGridColumnHeaderTextWidth(qgTC, "", C_COL_ACCTNUMBER, .Columns(C_COL_ACCTNUMBER).InheritedStyle.Font, 0, "X"c)
                    'if minimum width is bigger than crave width, use it
                    If .Columns(C_COL_ACCTNUMBER).Width < minAcctLblWidth + 20 Then
                        .Columns(C_COL_ACCTNUMBER).Width = minAcctLblWidth + 20
                    End If
                End If
            End With
        Catch ex As Exception
        End Try


        'Issue 910 Fix Account header alignment
        Try
            SetupGridColumnHeaderAlignments(qgTC, qgTC.Columns("colAcctNumber").Index)
        Catch ex As Exception
        End Try

        Try
            DisplayTotals()
            ReloadAccountClassCombo(qacAccount)
            SetFY()
            With Me.TeltanorPanel1
                ' The panel is placed just above the lower status strip, with C_COL_REMAINBAL as
                ' the gap; the split container then reaches down to the panel.
                .Top = _SSManager.LowerStatusStrip.Top - .Height - C_COL_REMAINBAL
            End With
            With SplitContainer1
                .Height = TeltanorPanel1.Top - C_COL_REMAINBAL - .Top
                ' The splitter is fixed just below the vendor display and the audit label, and the
                ' grid fills Panel2 under the tsGrid toolbar.
                .SplitterDistance = UcVendorDisplay1.Top + UcVendorDisplay1.Height + lblAuditInfo.Height
                .IsSplitterFixed = True
                qgTC.Location = New Point(0, tsGrid.Top + tsGrid.Height)
                qgTC.Size = New Size(.Panel2.Width, .Panel2.Height - qgTC.Top - 1)
            End With
        Catch ex As Exception
        End Try

        Try
            AddHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception
        End Try


        ' From here on, the grid row events do their work.
        _FormLoaded = True
        ClearDirtyFlag()
        Me.Text = _FormCaption
        WindowMenu_Add(Me, "Travel Claim", False)

    End Sub
#End Region

#Region "Display"
    ''' <summary>
    ''' An invalid vendor shows its reason; outside inspect mode nothing more is done, while inspect
    ''' mode still shows the data. The method rebuilds the use tax choices, resets and recalculates
    ''' use tax and balance on each row that has an account, presets 1099 flags, then shows the tax
    ''' ID when the server says to.
    ''' </summary>
    Private Sub DisplayVendorData()

        If UcVendorDisplay1.IsVendorValid = False Then
            DisplayStatus(UcVendorDisplay1.InValidReason)
            If Mode <> DATA_FORM_MODE.INSPECT_MODE Then Exit Sub
        End If

        If Not CurrVendorRecord Is Nothing Then
            With CurrVendorRecord.Value
                'SetUp the dropdown list for Use Tax out here as opposed to the one place
                ' showing on the grid

                Dim cboTaxItem As DataGridViewComboBoxColumn = qgTC.Columns(C_COL_USETAX)
                cboTaxItem.Items.Clear()

                ' The choices are always "N", then "Y" with the default rate, then district rates
                ' 1 and 2 if they are above zero.
                cboTaxItem.Items.Add("N")
                If BlankStringValue(gDefaultTaxRate) Then
                    cboTaxItem.Items.Add("Y - 0.000")
                Else
                    ' The default rate is read as two integer digits and three decimals; "06250"
                    ' becomes "06.250", so the item is "Y - 6.250".
                    cboTaxItem.Items.Add("Y - " & CDec(Strings.Left(gDefaultTaxRate, 2) & "." & Strings.Right(gDefaultTaxRate, 3)))
                End If

                Try
                    ' Lets the UI repaint before the server calls that follow.
                    System.Windows.Forms.Application.DoEvents()
                    GetUseTax()
                    If _UseTax1 > 0 Then cboTaxItem.Items.Add("1 - " & Format(_UseTax1, STR_00))
                    If _UseTax2 > 0 Then cboTaxItem.Items.Add("2 - " & Format(_UseTax2, STR_00))
                Catch ex As Exception
                    Console.WriteLine(ex.Message)
                End Try

                Try
                    For iRow As Integer = 0 To qgTC.RowCount - 1
                        If qgTC.GetCellValue(C_COL_ACCTNUMBER, iRow) IsNot Nothing AndAlso qgTC.GetCellValue(C_COL_ACCTNUMBER, iRow) IsNot DBNull.Value Then
                            qacAccount.FormattedText = qgTC.GetCellValue(C_COL_ACCTNUMBER, iRow).ToString
                            ' Rows whose account has no characters once the mask is removed are
                            ' skipped.
                            If qacAccount.ClipText = "" Then Continue For
                            'mark as no use tax.
                            'SDBE 3948 - move this up to resolve issue with running the accounts class in the account balance.
                            'since this is about the tax problem, it's safe to do it here
                            qgTC.SetCellValue(C_COL_USETAX, iRow, "N")
                            System.Windows.Forms.Application.DoEvents()
                            'use current row's account text 

                            qacAccount.Text = qgTC.GetCellValue(C_COL_ACCTNUMBER, iRow).ToString
                            If Not (BlankStringValue(qacAccount.ClipText)) Then
                                'get use tax rate base on account
                                CalculateUseTaxAmtByRow(iRow)

                                ' Balance and use tax are worked out per row from the account just
                                ' loaded into qacAccount.
                                DoAccountBalance(iRow, False)

                            End If


                        End If '---<BAL_TAG_END
                        System.Windows.Forms.Application.DoEvents()
                    Next
                Catch ex As NullReferenceException
                    Console.WriteLine(ex.Message)
                Catch ex As Exception
                    Console.WriteLine(ex.Message)
                End Try

                'unplanned lock. this leads to exception.
                Preset1099Flags()
                DisplayExtraInfo("", "not supplied", "not supplied", "not supplied")

                'add this in for lower_map_dispay to display the vendor TAXID

                If Not CurrVendorRecord Is Nothing Then
                    ' The tax ID slot is overwritten only when the server reply says the vendor's
                    ' tax ID may be shown.
                    Dim taxIdInfo As GlobalServerCalls.TaxIDDisplayInfo = GlobalServerCalls.GetTaxIDDisplayInfo(EntryPoint._MySocketProxy, New GlobalServerCalls.TaxIDDisplayInfoRequestBuffer(UserDiNo, CurrVendorRecord))
                    If taxIdInfo IsNot Nothing Then
                        If taxIdInfo.ShowTaxID Then
                            DisplayExtraInfo(taxIdInfo.TaxID, "not supplied", "not supplied", "not supplied")
                        End If
                    End If
                End If

                CloseProgress()
            End With '---<With vendorData
        End If '---If not vendorData Is Nothing 

    End Sub

    ''' <summary>
    ''' Fills the 1099 cell of each row whose account is missing or blank, or whose 1099 cell is
    ''' DBNull. For a vendor flagged "Y" the preset is used if it is non-blank, otherwise "Y"; any
    ''' other flag, or no vendor, gives a single space. With a preset of "7" the cell gets "7"; with
    ''' a blank preset it gets "Y".
    ''' </summary>
    Private Sub Preset1099Flags(Optional ByRef LastRowOnly As Boolean = False)
        Dim iStartRow As Integer
        Dim iLastRow As Integer = qgTC.Rows.Count - 1
        ' LastRowOnly limits the work to the newest row; on an empty grid the full range from 0 to
        ' -1 runs no iterations.
        If LastRowOnly Then
            iStartRow = iLastRow
        Else
            iStartRow = 0
        End If

        For iRow As Integer = iStartRow To iLastRow
            If qgTC.GetCellValue(C_COL_ACCTNUMBER, iRow) Is Nothing OrElse qgTC.GetCellValue(C_COL_1099, iRow) Is DBNull.Value OrElse BlankStringValue(qgTC.GetCellValue(C_COL_ACCTNUMBER, iRow).ToString) Then
                If Not CurrVendorRecord Is Nothing Then
                    Dim vendorRec As VENDOR = CurrVendorRecord.Value
                    Dim str1099Flag As String = vendorRec.Ve1099Flag
                    Dim str1099Preset As String = vendorRec.Ve1099Preset
                    If str1099Flag = "Y" Then
                        If Trim(str1099Preset) <> "" Then
                            qgTC.SetCellValue(C_COL_1099, iRow, str1099Preset)
                        Else
                            qgTC.SetCellValue(C_COL_1099, iRow, str1099Flag)
                        End If
                    Else
                        qgTC.SetCellValue(C_COL_1099, iRow, " ")
                    End If
                Else
                    qgTC.SetCellValue(C_COL_1099, iRow, " ")
                End If
            End If
        Next
    End Sub

#End Region


End Class
