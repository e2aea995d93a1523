Imports TELTANORSystem
Imports TELTANORSystem.Accounting
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.Controls
Imports TELTANORSystem.CoreRoutines
Imports TELTANORSystem.Dates
Imports TELTANORSystem.Databases
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.ClassExtensions
Imports TELTANORSystem.TELTANORNetBase.Enumerations
Imports TELTANORSystem.TELTANORNetBase.Structures
Imports TELTANORSystem.TELTANORNetBase.XMLObjects
Imports TELTANORSystem.TELTANORNetBase.XMLObjects.XMLObjectCollection
Imports TELTANORSystem.SharedRoutines
Imports TELTANORSystem.XMLFiles
Imports CybeLia.GlobalServerCalls

Partial Public Class frmRevCash
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region " Event Handlers "
    ''' <summary>
    ''' Load order matters: the batch, grid column indices and mode are set before the mode-specific
    ''' toolbar and grid setup, and _LoadingValues is cleared only near the end. Most steps swallow
    ''' their own exceptions, so a failed step leaves defaults and the load continues.
    ''' </summary>
    Private Sub frmRevCash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            tsbLoadTestAccounts.Visible = False
        Catch ex As Exception
        End Try

        Try
            SetFY()
            ' Fires the batch selection handler by hand, so batch-dependent state exists before
            ' the grid and mode are configured. It only runs when a batch is already selected.
            If qcbBatchNumber.SelectedIndex >= 0 Then
                Call qcbBatchNumber_SelectedIndexChanged(qcbBatchNumber, New System.EventArgs())
            End If
        Catch ex As Exception
        End Try

        LoadGridColumnIndices()

        ' Uses the first environment returned for the user's district and year. Any failure leaves
        ' it Nothing, and the batches drop-down is still populated.
        If _currBatchEnvironment Is Nothing Then
            Try
                _currBatchEnvironment = (GetBatchEnvironments(_MySocketProxy, New GetBatchEnvironmentParms(UserDiNo, UserYear, False))(0))
            Catch ex As Exception
                _currBatchEnvironment = Nothing
            End Try
        End If
        Call PopulateBatchesDropDown()

        _Mode = _RCMode

        UcVendorDisplay1.BackColor = System.Drawing.SystemColors.Control
        UcVendorDisplay1.ForeColor = System.Drawing.SystemColors.ControlText

        ' Save is offered only when the application is writable and the form opens in add mode.
        ' Later steps can re-enable or disable it.
        Call EnableSaveButtons(SystemSecurityManager.IsApplicationWritable() AndAlso _Mode = DATA_FORM_MODE.ADD_MODE)

        txtLog.Visible = _UseTxtLog
        txtLog.Text = ""

        DisplayStatus("")

        If _Mode = DATA_FORM_MODE.ADD_MODE Then
            qdpPaymentDue.ClearDate()
        End If

        ' The payment due date is display-only here and is skipped by tabbing.
        qdpPaymentDue.Enabled = False
        qdpPaymentDue.Editable = False
        qdpPaymentDue.DateTextBox.TabStop = False

        Dim heading As String
        If _RCPYMTUserSec.IsDefault Then
            heading = "Default Usersec: "
        Else
            heading = "Usersec: "
        End If

        ' The override password menu is usable only when the district has an override password
        ' set. It is hidden for TransType "B".
        mnuFile_OverridePW.Enabled = CBool(IIf(BlankStringValue(objDistrict.OveridePwd), False, True))
        mnuFile_OverridePW.Visible = TransType <> "B"

        _SSManager.setUsersecString(heading & RCPYMTUserSec)

        DisplayMode(DATA_FORM_MODE.BROWSE_MODE, "")
        tsbStopVendorLookup.Visible = False
        tsbStopAccountLookup.Visible = False

        '# 2.0.1.13 - Moved Sub from frmRevCash query to clear out list when switching forms.
        SetupMenus()    'the SetupMenus sub will setup the window standard menu items

        SplitContainer1.BringToFront()   'the bring to front is to help the tab order as it was screwing this form up when a tab index form form was previously active
        qgPV.Editable = False
        lblAuditInfo.Visible = True

        DisplayExtraInfo("not supplied", "", "not supplied", "not supplied")

        _Mode = _RCMode
        SetFormMode(_Mode)

        ' A change-mode open of an unpaid RC drops to browse when user security forbids changing
        ' unpaid RCs. This runs before the mode branches below, so the browse branch sets up the
        ' controls.
        If (_Mode = DATA_FORM_MODE.CHANGE_MODE AndAlso IsRCUnpaid() AndAlso Not _RCPYMTUserSec.allowChangeUnpaidRC) Then
            _RCMode = DATA_FORM_MODE.BROWSE_MODE
            _Mode = _RCMode
        End If

        If _Mode = DATA_FORM_MODE.ADD_MODE Then
            tsbChange.Enabled = False
            tsbChange.Visible = True

            tsbInspect.Enabled = False
            tsbInspect.Visible = True

            tsbFirst.Visible = False
            tsbPrevious.Visible = False
            tsbNext.Visible = False
            tsbLast.Visible = False

            tsbDeleteRow.Enabled = True
            tsbAddRow.Enabled = True

            qgPV.AllowAddNew = True
            qgPV.AllowUserToAddRows = True
            qgPV.AllowUserToDeleteRows = False

            cmdPaymentInformation(DATA_FORM_MODE.ADD_MODE)

            qcbBatchNumber.Editable = True
            qcbBatchNumber.Enabled = True
            qcbBatchNumber.Visible = True

            qtbBatchNumber.Editable = False
            qtbBatchNumber.Enabled = False
            qtbBatchNumber.Visible = False

            Call qcbBatchRefresh.PerformClick()

            ' Row 0 must exist before its transaction date is set.
            If (qgPV.GetTotalRows() = 0) Then
                qgPV.AddRow()
            End If

            qgPV.SetCellValue(COLI_TRANSDATE, 0, FormatTELTANORDateString(SoftwareDate))

            'Moved this logic to show default Account Q
            qgPV.EndEdit()
            ' EndEdit commits the date before the default account Q is applied to row 0.
            Call SetAccountQ(0)
        ElseIf _Mode = DATA_FORM_MODE.CHANGE_MODE Then
            tsbFirst.Visible = True
            tsbPrevious.Visible = True
            tsbNext.Visible = True
            tsbLast.Visible = True

            tsbChange.Enabled = False
            tsbChange.Visible = True

            tsbInspect.Enabled = True
            tsbInspect.Visible = True

            tsbDeleteRow.Enabled = True
            tsbAddRow.Enabled = True

            qgPV.AllowAddNew = True
            qgPV.AllowUserToAddRows = True
            qgPV.AllowUserToDeleteRows = False

            cmdPaymentInformation(DATA_FORM_MODE.CHANGE_MODE)

            qcbBatchNumber.Editable = True
            qcbBatchNumber.Enabled = True
            qcbBatchNumber.Visible = True

            qtbBatchNumber.Editable = False
            qtbBatchNumber.Enabled = False
            qtbBatchNumber.Visible = False

            'set the default add row if only one row
            If (qgPV.GetTotalRows() = 0) Then
                qgPV.AddRow()
                'If just one row in grid then make sure Transaction Date is not blank
                qgPV.SetCellValue(COLI_TRANSDATE, 0, FormatTELTANORDateString(SoftwareDate))
                qgPV.EndEdit()
            End If
        ElseIf _Mode = DATA_FORM_MODE.BROWSE_MODE Then
            tsbFirst.Visible = True
            tsbPrevious.Visible = True
            tsbNext.Visible = True
            tsbLast.Visible = True

            tsbChange.Visible = True

            tsbInspect.Enabled = False
            tsbInspect.Visible = True

            tsbDeleteRow.Enabled = False
            tsbAddRow.Enabled = False

            qgPV.AllowAddNew = False
            qgPV.AllowUserToAddRows = False
            qgPV.AllowUserToDeleteRows = False

            cmdPaymentInformation(DATA_FORM_MODE.BROWSE_MODE)

            If (IsRCUnpaid() AndAlso Not _RCPYMTUserSec.allowChangeUnpaidRC) Then
                tsbChange.Enabled = False ' Do not allow Change pvs for unpaid RCs, or not paid RCs (which are cleared unpaids).
                mnuOptions_Change.Enabled = False
            End If
        End If

        ' The menu items mirror the toolbar. The navigation items use Visible for Enabled too, so
        ' hidden buttons also disable their menu entries.
        mnuOptions_FirstRecord.Visible = tsbFirst.Visible
        mnuOptions_FirstRecord.Enabled = tsbFirst.Visible
        mnuOptions_PreviousRecord.Visible = tsbPrevious.Visible
        mnuOptions_PreviousRecord.Enabled = tsbPrevious.Visible
        mnuOptions_NextRecord.Visible = tsbNext.Visible
        mnuOptions_NextRecord.Enabled = tsbNext.Visible
        mnuOptions_LastRecord.Visible = tsbLast.Visible
        mnuOptions_LastRecord.Enabled = tsbLast.Visible
        mnuOptions_Change.Visible = tsbChange.Visible
        mnuOptions_Change.Enabled = tsbChange.Enabled
        mnuOptions_Inspect.Visible = tsbInspect.Visible
        mnuOptions_Inspect.Enabled = tsbInspect.Enabled

        ' CellEnter fills in new-row defaults only after this flag is set. Rows added earlier in
        ' the load are not initialized there.
        _ReadyToProcessData = True

        ' Exactly one of the environment label and the batch info label is shown, depending on
        ' whether a batch environment is set.
        lblBatchEnvironment.Visible = Not _BatchData.booEnvironmentSet
        UcBatchInfoLabel1.Visible = _BatchData.booEnvironmentSet

        qcbBatchRefresh.Visible = _BatchData.booEnvironmentSet
        qcbBatchRefresh.Enabled = _BatchData.booEnvironmentSet
        qcbBatchNumber.Visible = _BatchData.booEnvironmentSet

        'Entrust 111683 - Logic to force user sec to be checked after a new user logs in.
        Me.Enabled = SetUserSecurity()

        'Entrust 111683 - Local Use controls are hidden.
        qtbLocalUse.Visible = False
        qlLocalUse.Visible = False
        qcbLocalUse.Visible = False

        PopulateWarrantNumbers()
        If _RCMode <> DATA_FORM_MODE.ADD_MODE Then
            With _RCData._RevCashRCHeaderData.RevCashRCHeader
                FormatAuditInfo("RC", .AuditDate, .AuditTime, .AuditId, .Batch.ToString, .XDdStatus, HPYesNoToBoolean(.Hold))
            End With
            'warrant can also be the register number, which may not be available on the combo list.
            Dim sTempWarrantNumber As String = _RCData._RevCashRCHeaderData.RevCashRCHeader.WrNo
            ' The stored warrant number may be a register number that is not in the list. It is
            ' added so the combo can show it.
            If Not BlankStringValue(sTempWarrantNumber) AndAlso Not (qcbWarrantNo.Items.Contains(sTempWarrantNumber)) Then
                qcbWarrantNo.Items.Add(sTempWarrantNumber)
            End If
        End If

        '# 2.0.1.13 - Issue 325 - Moved code from frmRevCash_query
        If Not qcbWarrantNo.Items.Contains("00000000") Then qcbWarrantNo.Items.Add("00000000") '# 2.0.1.9 - Issue - 281
        If qcbWarrantNo.Items.Count > 0 Then qcbWarrantNo.SelectedIndex = 0
        '# 2.0.1.9 - Issue - 281
        DisplayExtraInfo("not supplied", qcbWarrantNo.Text, "not supplied", "not supplied")

        SetEnabled()

        SetupColumnsLocationAndSize()
        SetupColumnsByTransType()

        'Width settings for the account lookup column are set here so that they do not overlap the read-only functionality. 8601
        Try
            With qgPV ' set column width depending on font name and font size
                If .Columns IsNot Nothing AndAlso .Columns(COLN_ACCTNUMBER) IsNot Nothing Then
                    Dim i As Integer = .Columns(COLN_ACCTNUMBER).Index
                    Dim rFont As Font = .Columns(i).InheritedStyle.Font
                    Dim iwidth As Integer = GetGridColumnHeaderTextWidth(qgPV, "", i, rFont, 0, "X"c)
                    ' This only widens the account column, to the sample width plus 10. It never
                    ' narrows a wider column.
                    If .Columns(i).Width < (iwidth + 10) Then
                        .Columns(i).Width = (iwidth + 10) 'add 10 samples to be visually nice
                    End If
                End If
            End With
        Catch ex As Exception
        End Try
        Populate1099Flags() 'needed so changes to VENDOR MASTER1099 on change vendor do not effect this flag. Other code will use QCDV_1099Flag to display VendorEdit.
        ' From here on, added rows mark the form dirty (see qgPV_RowsAdded).
        _LoadingValues = False

        Call SetupGridColumnHeaderAlignments(qgPV, qgPV.Columns(COLN_ACCTNUMBER).Index)

        Call ReloadAccountClassCombo(qacAccount)

        Call WindowMenu_Add(Me, "Revolving Cash", False)

        DisplayTotalPayment()
        DisplayLineNumbers()

        'E-214724
        Me.Text = _FormCaption

        ' Copying from a selected record. The form switches to add mode and clears the dirty flag,
        ' so the copied values do not count as user edits. Save then depends only on allowAddRC.
        If _RCData._AddFrom Then
            'Show that we are adding a pv from a selected pv
            'TFS 4478
            Dim selectedPVNo = ""
            If _RCData._RevCashRCHeaderData.RevCashRCHeader.No IsNot Nothing Then selectedPVNo = _RCData._RevCashRCHeaderData.RevCashRCHeader.No
            With qtbTNXNo
                'display line in PV number for now - change later to save results pending discussion with APSs
                'If Autonumber is on for AP, and we are adding by using "Edit -> Copy", then make transaction No field blank.
                'Reset text in PVNumber TextBox to AutoNumber field appropriately.
                If _AutonumberOn Then
                    .Text = "*AUTO*"
                    .Enabled = False
                    .Editable = False
                    .TabStop = False
                Else
                    .Text = ""
                    .Enabled = True
                    .Editable = True
                    .TabStop = True
                End If
            End With
            Me._Mode = DATA_FORM_MODE.ADD_MODE
            DisplayMode(DATA_FORM_MODE.ADD_MODE, " (from " & selectedPVNo & ")")
            ClearDirtyFlag()
            EnableControlsForEditing(True)  ' reset the form status back to normal state
            EnableSaveButtons(_RCPYMTUserSec.allowAddRC)  ' Adding is within Change Mode for PV.
            lblAuditInfo.Text = ""
        End If

        Try
            With TeltanorPanel1
                ' Stacks the layout from the bottom up. With the status strip top at 700 and a
                ' panel height of 40, the panel top is 650. The split container then ends at 640,
                ' and the grid fills Panel2 below tsGrid.
                .Top = _SSManager.LowerStatusStrip.Top - .Height - 10 'relocate button panel to the bottom of the screen 
            End With
            With SplitContainer1
                .Height = (TeltanorPanel1.Top - 10) - .Top ' -10 so there is some space between Grid and Teltanor level Button Panel
                .SplitterDistance = UcVendorDisplay1.Top + UcVendorDisplay1.Height + lblAuditInfo.Height
                .IsSplitterFixed = True 'disable the splitter control
                qgPV.Location = New Point(0, tsGrid.Top + tsGrid.Height)
                qgPV.Size = New Size(.Panel2.Width, .Panel2.Height - qgPV.Top - 1)
            End With
        Catch ex As Exception

        End Try

        Try
            AddHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception

        End Try

        ' Set last, so anything checking it sees a fully built form.
        _FormLoaded = True
    End Sub

    Private Sub frmRevCash_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
    End Sub
#End Region

#Region " Payment Grid Events "

    ''' <summary>
    ''' Single-click lookups apply only when the double-click option is unchecked.
    ''' qgPV_CellDoubleClick handles the checked case, so exactly one of the two handlers acts. No
    ''' lookups run in browse mode.
    ''' </summary>
    Private Sub qgPV_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles qgPV.CellContentClick
        'EU691634 Switch double click functionality for the lookup
        'Request to bring back old lookup method and also have new one
        'added as an option to be used that is switchable via the menu options
        If _mode = DATA_FORM_MODE.BROWSE_MODE Then Exit Sub
        If mnuOptions_DoubleClickForLookup.CheckState = CheckState.Checked Then Exit Sub 'Use new method

        Select Case e.ColumnIndex
            Case COLI_ACCTLOOKUP 'account number
                Call DoAccountLookupForGrid()
            Case COLI_VENDORLOOKUP 'vendor number
                Call DoVendorLookupForGrid()
        End Select
    End Sub

    Private Sub qgPV_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles qgPV.CellDoubleClick
        'EU691634 Switch double click functionality for the lookup
        'Request to bring back old lookup method and also have new one
        'added as an option to be used that is switchable via the menu options
        If _mode = DATA_FORM_MODE.BROWSE_MODE Then Exit Sub
        If mnuOptions_DoubleClickForLookup.CheckState <> CheckState.Checked Then Exit Sub 'Don't use new method

        Select Case e.ColumnIndex
            Case COLI_ACCTLOOKUP 'account number
                Call DoAccountLookupForGrid()
            Case COLI_VENDORLOOKUP 'vendor number
                Call DoVendorLookupForGrid()
        End Select
    End Sub

    Private Sub qgPV_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles qgPV.RowsAdded
        Try
            ' No defaults or dirty flag while the data source is being bound.
            If _SettingQGPVDataSource Then Exit Sub

            ' Exits until the grid columns are fully built: at least 15 columns, column 14 named,
            ' and column 0 being the lookup column. Any error in these checks also exits silently.
            If qgPV.Columns.Count < 15 Then Exit Sub  'to prevent error if first column not added
            If qgPV.Columns(14).Name = "" Then Exit Sub 'how to prevent error if first column not added

            'Lookup and Local Use Account Map ( LUAM ) column set up has different names from release to release and state to state. 
            'Issue # 1.0.2.0 - Interface 269.

            If qgPV.Columns(0).Name <> COLN_ACCTLOOKUP Then Exit Sub

            If _LoadingValues = False And Mode <> DATA_FORM_MODE.BROWSE_MODE Then
                SetDirtyFlag()
            End If
        Catch ex As Exception
            Exit Sub
        End Try

        'Initialize the transaction date on new row.
        Try
            ' A transaction date index of 0 is taken to mean the indices are not loaded yet.
            If COLI_TRANSDATE = 0 Then
                LoadGridColumnIndices()
            End If

            If qgPV.GetCellValue(COLI_TRANSDATE, e.RowIndex) Is Nothing Then
                ' A Nothing, "<Select Date>" or empty transaction date gets the software date.
                qgPV.SetCellValue(COLI_TRANSDATE, e.RowIndex, FormatTELTANORDateString(SoftwareDate))
            ElseIf qgPV.GetCellValue(COLI_TRANSDATE, e.RowIndex).ToString = "<Select Date>" Then
                qgPV.SetCellValue(COLI_TRANSDATE, e.RowIndex, FormatTELTANORDateString(SoftwareDate))
            ElseIf qgPV.GetCellValue(COLI_TRANSDATE, e.RowIndex).ToString = "" Then
                qgPV.SetCellValue(COLI_TRANSDATE, e.RowIndex, FormatTELTANORDateString(SoftwareDate))
            End If

            ' Every row without an account number gets the default account Q, not only the added
            ' row.
            For i As Integer = 0 To qgPV.Rows.Count - 1
                If GetCellValue_String(qgPV, i, COLI_ACCTNUMBER, "", "") = "" Then SetAccountQ(i)
            Next
        Catch ex1 As NullReferenceException
        Catch ex2 As Exception
        Finally
            ' The edit is committed even if initialization throws. The line numbers and the total
            ' are still refreshed afterwards.
            qgPV.EndEdit()
        End Try

        DisplayLineNumbers()
        Call DisplayTotalPayment()
    End Sub

    ''' <summary>
    ''' save current vendor number.  Allows you to mimic current row editing pattern from FDPV where cell change vendor number will change that row 
    ''' account number and descriptions... etc.  If vendor changed on current row will trigger a change vendor on all other rows with current row 
    ''' vendor number.
    ''' This may not be the way we want to do this behavior in AP and RC.
    ''' </summary>
    ''' <param name="sender">
    ''' </param>
    ''' <param name="e">
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    Private Sub qgPV_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles qgPV.CellBeginEdit
        ' Records the vendor number as it was before editing, keyed per row. The old key is
        ' removed first because Collection.Add throws on a duplicate key. A Nothing cell is stored
        ' as "".
        If Not e.ColumnIndex = COLI_VENDORNUMBER Then Exit Sub
        Try
            Dim sKey As String = MakeRowVendorNumberKey(e.RowIndex)
            If RowVendorNumber Is Nothing Then RowVendorNumber = New Collection
            If RowVendorNumber.Contains(sKey) Then RowVendorNumber.Remove(sKey)
            If qgPV.GetCellValue(e.ColumnIndex, e.RowIndex) IsNot Nothing Then
                RowVendorNumber.Add(qgPV.GetCellValue(e.ColumnIndex, e.RowIndex).ToString, sKey)
            Else
                RowVendorNumber.Add("", sKey)
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub qgPV_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles qgPV.CellEndEdit
        Try
            If e.ColumnIndex = COLI_VENDORNUMBER Then 'vendor widget for grid triggers find and populate vendor name
                ' The vendor lookup is deferred to tmrGridVendor, which reads the edited cell from
                ' eRowIndex and eColumnIndex.
                eRowIndex = e.RowIndex
                eColumnIndex = e.ColumnIndex
                tmrGridVendor.Enabled = True

            ElseIf e.ColumnIndex = COLI_PAYMENT Then
                Call DisplayTotalPayment()

            ElseIf e.ColumnIndex = COLI_ACCTNUMBER Then
                ' #2.0.1.154 - 2015.08.21 - Issue 306 - updates ledger balances when account cell ends edit.
                Call DisplayTotalPayment()
                ' A new account changes the ledger balances, so they are refreshed along with the
                ' total.
                UpdateBalances()
            End If
        Catch ex As Exception
        End Try

    End Sub

    '# 2.0.1.37 - Issue 314 - Code moved from frmRevCash_grid to frmRevCash
    Private Sub qgPV_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles qgPV.CellEnter
        Try
            ' Keeps the binding source on the entered row, so Current below is that row's
            ' DataRowView.
            _PVDetailBindingSource.Position = e.RowIndex

            '# 2.0.1.13 - Issue 294 - Moved in light from other statement
            '# 2.0.1.154 - 2015.08.27 - Issue 295 - Added Project Due Date column
            Dim DRV As DataRowView = TryCast(_PVDetailBindingSource.Current, DataRowView)
            If DRV Is Nothing Then Exit Sub
            Dim strError As String = ""
            '# 2.0.1.26 - 2015.04.21 - Issue 130 - Handles federal code 4300-240-000-0619. Needed to go back and check for overdrawn each time the new account is selected.

            If _ReadyToProcessData And qgPV.Editable Then 'Only put stuff in new row if data processing has been enabled

                ' A new row is initialized each time it is entered while still new. That gives
                ' zero amounts, no budget balance, no discount, an empty account so save flags it,
                ' the 1099 flag from the current vendor, and the software date.
                If DRV.IsNew Then 'If new row are we on it?
                    '# 2.0.1.13  - Issue 188 - Moved the set new formatted date statement before the if statement below (it uses the formated date). The formatted date is undefined if statements below were first run.
                    ' Code needed for last new row addition to new line after clicking out of the amount cell in the new row.
                    'set the payment to zero to prevent dirty database when qsscurrency returns nothing
                    DRV.Item(COLN_PAYMENT) = 0
                    DRV.Item(COLN_NETPAYMENT) = 0
                    DRV.Item(COLN_BDGBAL) = DBNull.Value ' clear the budget balance if any remains from last row.
                    DRV.Item(COLN_DISCOUNT) = False ' Don't apply taxes until we save to database.
                    DRV.Item(COLN_ACCTNUMBER) = "" ' clear the ACC FK # on the line so it gets flagged when go on to save.
                    ' If master vendor 1099 is checked (YES) then check the Taxable.
                    '# 2.0.1.14 - 2014.10.28 - Issue 283
                    If CurrVendorRecord.Value.Ve1099Flag <> "Y" Then DRV.Item(COLN_1099) = "N" Else DRV.Item(COLN_1099) = "Y"
                    'set transaction date to software date for new rows
                    'NOTE - AddRow clears out row so we have to initialize for the transaction date each Add.
                    Try : DRV.Item(COLN_TRANSDATE) = SoftwareDate : Catch : End Try
                    DRV.EndEdit()
                Else
                    ' form drop down is sensitive to current row so make sure and set any Flag message BEFORE signal will cause changed event in drop down.
                    If _FirstMsg = False Then _FundErrorMsg = "" ' possibly not needed/wanted here, but we will try for now to clear out any error message that may still shows!
                    _FirstMsg = False

                    Dim sPaymentAmount As String
                    ' Fund feedback appears only on entering the payment cell, when _ActBalFlag is
                    ' "P" and the budget check flag is S or H.
                    If e.ColumnIndex = COLI_PAYMENT AndAlso _ActBalFlag = "P" Then
                        If _BudCheckFlag.Trim() = "S" OrElse _BudCheckFlag.Trim() = "H" Then 'show realtime feedback for entry and changes to the payment amount when flag is S=Soft H=Hard mode from district table
                            Try
                                Dim Status = Format(qgPV.Rows(qgPV.GetCurrentRow).Cells(COLI_FUNDSTATUS).Value, "")
                                Select Case Status
                                    Case "OK" 'Passed and no overdrawn
                                        _FundErrorMsg = "Your remaining balance is " & qgPV.Rows(qgPV.GetCurrentRow).Cells(COLI_REMAINBAL).Value.ToString
                                    Case "BW" 'Warning ok but has overdrawn, must acknowledge error message.. still let it be approved without an override, give warning.

                                        sPaymentAmount = qgPV.Rows(qgPV.GetCurrentRow).Cells(COLI_OVERDRAWNAMT).Value.ToString
                                        ' A BW status with a zero overdrawn amount gives no
                                        ' warning. Fractional amounts such as 0.40 are not
                                        ' treated as zero.
                                        If IsNumeric(sPaymentAmount) AndAlso CDbl(sPaymentAmount) = 0 Then
                                            Exit Select
                                        End If
                                        qgPV.Rows(qgPV.GetCurrentRow).Cells(COLI_PAYMENT).Style.BackColor = Drawing.Color.Yellow
                                        _FundErrorMsg = "Warning: insufficient funds, you are overdrawn by " & qgPV.Rows(qgPV.GetCurrentRow).Cells(COLI_OVERDRAWNAMT).Value.ToString & ", your remaining balance is " & qgPV.Rows(qgPV.GetCurrentRow).Cells(COLI_REMAINBAL).Value.ToString
                                    Case "BE", "SE" ' Passed budget check but failed structure check - must override to edit.

                                        ' For BE and SE, the payment amount, not the overdrawn
                                        ' amount, decides whether the status is skipped.
                                        sPaymentAmount = qgPV.Rows(qgPV.GetCurrentRow).Cells(COLI_PAYMENT).Value.ToString
                                        If IsNumeric(sPaymentAmount) AndAlso CDbl(sPaymentAmount) = 0 Then
                                            Exit Select
                                        End If

                                        '# 2.0.1.161 - 2015.09.23 - Issue 230 - Turns overdrawn cell pink if in overdrawn and override mode.
                                        If _IsOverrideMode Then
                                            qgPV.Rows(qgPV.GetCurrentRow).Cells(COLI_OVERDRAWNAMT).Style.BackColor = Drawing.Color.Pink
                                        Else
                                            qgPV.Rows(qgPV.GetCurrentRow).Cells(COLI_OVERDRAWNAMT).Style.BackColor = Drawing.Color.Red
                                        End If
                                        _FundErrorMsg = "Error: insufficient funds, you are overdrawn by " & qgPV.Rows(qgPV.GetCurrentRow).Cells(COLI_OVERDRAWNAMT).Value.ToString & ", your remaining balance is " & qgPV.Rows(qgPV.GetCurrentRow).Cells(COLI_REMAINBAL).Value.ToString

                                    Case "LE" 'Lockout
                                        _FundErrorMsg = "Lockout found for Account - cannot post"
                                        qgPV.Rows(qgPV.GetCurrentRow).Cells(COLI_OVERDRAWNAMT).Style.BackColor = Drawing.Color.Red
                                    Case "NA" ' no budget blocking active/installed
                                        _FundErrorMsg = "Budget blocking not installed/active for this district " & UserDiNo & ", and year " & UserYear
                                        qgPV.Rows(qgPV.GetCurrentRow).Cells(COLI_OVERDRAWNAMT).Style.BackColor = Drawing.Color.Red
                                End Select
                                ' Save is disabled when any row's payment cell is red. Nothing
                                ' here enables it again.
                                For intindex As Integer = 0 To qgPV.RowCount - 1
                                    If qgPV.Rows(intindex).Cells(COLI_PAYMENT).Style.BackColor = Drawing.Color.Red Then
                                        EnableSaveButtons(False)
                                        Exit For
                                    End If
                                Next
                            Catch
                                ' The same scan runs when reading the status cells throws.
                                For intindex As Integer = 0 To qgPV.RowCount - 1
                                    If qgPV.Rows(intindex).Cells(COLI_PAYMENT).Style.BackColor = Drawing.Color.Red Then
                                        EnableSaveButtons(False)
                                        Exit For
                                    End If
                                Next
                            End Try
                            ' Always posted, so an empty message clears the status line.
                            _SSManager.setStatusMessage(_FundErrorMsg)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub
#End Region

End Class
