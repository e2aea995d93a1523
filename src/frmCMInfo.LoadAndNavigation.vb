' Loads and lays out the credit memo detail form, fills its batch, use-tax, 1099 and warrant
' lists, and steps through the records of the results grid on the main form. The Load handler does
' the setup in a fixed order: fiscal year and batch environment, mode-dependent toolbar and menu
' state, the detail grid, and then the _ReadyToProcessData flag. GetOpenBatches and
' InvokeVendorSearch return False until that flag is set. MoveCursor moves the results grid to
' another row, has the results control reload the credit memo, and then rereads that row's batch.
' Closing is blocked while changes are unsaved; after close, column widths and the window position
' are saved.
Imports System.Data.SqlClient
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Menu
Imports TELTANOR_Base_Security_System
Imports CybeLia.ConstantsAndEnumerations
Imports CybeLia.EntryPoint
Imports CybeLia.FiscalYear
Imports CybeLia.LookupPVCodes
Imports QSSNETPOReqLookup
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.DatabaseLayer
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORException
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.TELTANORNetBase.TELTANORObjects
Imports TELTANORSystem.WcfServicesWrapper

Partial Public Class frmCMInfo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the PVLU security record. When its validate_dataentry is "R", the keys PVLU01 to
    ''' PVLU03 are read as range records; otherwise PVLU01 to PVLU04 are read as list records. Any
    ''' record that is not all spaces sets booLocalUseValidation. Only range records also store
    ''' values: the booRangeN flag for their key number and three min/max pairs.
    ''' </summary>
    Private Sub GetUserSecurity()
        Dim strToken As String
        Dim strkey As String
        Dim intC As Integer

        _PVLUUserSec.LoadUserSec(ProcessRequestForUSERSEC("PVLU", 1, 70))
        ' Cleared first so the flag reflects only the records read by this call.
        booLocalUseValidation = False

        If _PVLUUserSec.validate_dataentry = "R" Then
            For intC = 1 To 3
                ' The key is built from the loop counter with two digits; for example intC = 2
                ' gives "PVLU02".
                strkey = "PVLU" & String.Format("{0:00}", intC)
                ' The record is blanked before each load. A record that still equals 48 spaces
                ' after loading is treated as having no ranges for this key.
                _PVLURangeUserSec.all_data = New String(" "c, 48)
                _PVLURangeUserSec.LoadUserSec(ProcessRequestForUSERSEC(strkey, 1, 70))
                strToken = New String(" "c, 48)
                If _PVLURangeUserSec.ToString <> strToken Then

                    booLocalUseValidation = True
                    Select Case intC

                        Case 1
                            booRange1 = True
                            ' Each range field is split so that its leftmost 8 characters,
                            ' trimmed, give the minimum and its rightmost 8 give the maximum. For
                            ' example, "1000    1999    " gives min "1000" and max "1999".
                            minRange11 = Trim(Strings.Left(_PVLURangeUserSec.range_one.ToString, 8))
                            maxRange11 = Trim(Strings.Right(_PVLURangeUserSec.range_one.ToString, 8))
                            minRange12 = Trim(Strings.Left(_PVLURangeUserSec.range_two.ToString, 8))
                            maxRange12 = Trim(Strings.Right(_PVLURangeUserSec.range_two.ToString, 8))
                            minRange13 = Trim(Strings.Left(_PVLURangeUserSec.range_three.ToString, 8))
                            maxRange13 = Trim(Strings.Right(_PVLURangeUserSec.range_three.ToString, 8))

                        Case 2
                            booRange2 = True
                            minRange21 = Trim(Strings.Left(_PVLURangeUserSec.range_one.ToString, 8))
                            maxRange21 = Trim(Strings.Right(_PVLURangeUserSec.range_one.ToString, 8))
                            minRange22 = Trim(Strings.Left(_PVLURangeUserSec.range_two.ToString, 8))
                            maxRange22 = Trim(Strings.Right(_PVLURangeUserSec.range_two.ToString, 8))
                            minRange23 = Trim(Strings.Left(_PVLURangeUserSec.range_three.ToString, 8))
                            maxRange23 = Trim(Strings.Right(_PVLURangeUserSec.range_three.ToString, 8))

                        Case 3

                            booRange3 = True
                            minRange31 = Trim(Strings.Left(_PVLURangeUserSec.range_one.ToString, 8))
                            maxRange31 = Trim(Strings.Right(_PVLURangeUserSec.range_one.ToString, 8))
                            minRange32 = Trim(Strings.Left(_PVLURangeUserSec.range_two.ToString, 8))
                            maxRange32 = Trim(Strings.Right(_PVLURangeUserSec.range_two.ToString, 8))
                            minRange33 = Trim(Strings.Left(_PVLURangeUserSec.range_three.ToString, 8))
                            maxRange33 = Trim(Strings.Right(_PVLURangeUserSec.range_three.ToString, 8))
                    End Select
                End If
            Next
        Else
            ' List mode checks four keys with 56-character records. It only sets the validation
            ' flag and keeps no values.
            For intC = 1 To 4
                strkey = "PVLU" & String.Format("{0:00}", intC)
                _PVLUListUserSec.all_data = New String(" "c, 56)
                _PVLUListUserSec.LoadUserSec(ProcessRequestForUSERSEC(strkey, 1, 70))
                strToken = New String(" "c, 56)
                If _PVLUListUserSec.ToString <> strToken Then
                    booLocalUseValidation = True
                End If
            Next

        End If
    End Sub
    ''' <summary>
    ''' Returns False before the form has finished loading. It also returns False when there are no
    ''' open batches in a mode other than add; in that case the record's batch is shown in the
    ''' read-only textbox. In every other case it returns True, with the combo shown.
    ''' </summary>
    Public Function GetOpenBatches() As Boolean

        If Not _ReadyToProcessData Then
            Return False
        Else
            PopulateBatchesDropDown()

            ' strBatchNumber keeps its previous value when the results grid is empty or the
            ' current TNX row is not found (index -1).
            If Not (_mainForm.ucCreditMemosResults.qgResults.RowCount = 0) Then
                _mainForm.ucCreditMemosResults.GetCurrentFY(False)
                Dim strTnx As String
                strTnx = _mainForm.ucCreditMemosResults.GetCurrentTNXNumber(True)
                Dim rowIndex As Integer
                rowIndex = _mainForm.ucCreditMemosResults.GetRowIndex(strTnx)
                If rowIndex <> -1 Then
                    strBatchNumber = _mainForm.ucCreditMemosResults.qgResults.GetCellValue(_mainForm.ucCreditMemosResults.qgResults.Columns("colBatch").Index, rowIndex)
                End If
            End If
            If Mode = DATA_FORM_MODE.ADD_RECORD_MODE Then
                If _PrefReuseBatch Then
                    ' In add mode the batch reused from the last save is preselected only when
                    ' that preference is on; otherwise nothing is selected.
                    SelectItemByString(qcbBatchNumber, ReuseBatch, True, True, -1)
                Else
                    qcbBatchNumber.SelectedIndex = -1
                End If
                ' The selection handler is called directly with a Nothing sender, so its work runs
                ' whether or not the selection above raised the event.
                qcbBatchNumber_SelectedIndexChanged(Nothing, New System.EventArgs())
                qcbBatchNumber.Visible = True
                qtbBatchNumber.Visible = False
            Else
                ' With no open batches to choose from, the combo is swapped for the textbox, which
                ' shows the record's batch with its description or "not found".
                If qcbBatchNumber.Items.Count = 0 Then
                    qcbBatchNumber.Visible = False
                    qtbBatchNumber.Visible = True
                    GetBatchInfo(strBatchNumber)
                    If _BatchData.strBatchDesc <> "" Then
                        qtbBatchNumber.Text = strBatchNumber & " - " & _BatchData.strBatchDesc
                    Else
                        qtbBatchNumber.Text = strBatchNumber & " not found"
                    End If
                    Return False
                Else
                    SelectItemByString(qcbBatchNumber, strBatchNumber, True, True, -1)
                    qcbBatchNumber_SelectedIndexChanged(Nothing, New System.EventArgs())

                    ' This covers a record whose batch is numeric but not among the open batches.
                    ' The batch is looked up and written as text into both controls; for example,
                    ' "1234 - description".
                    If qcbBatchNumber.SelectedIndex = -1 AndAlso IsNumeric(strBatchNumber) Then
                        GetBatchInfo(strBatchNumber)
                        If _BatchData.strBatchDesc <> "" Then
                            qtbBatchNumber.Text = strBatchNumber & " - " & _BatchData.strBatchDesc
                            qcbBatchNumber.Text = strBatchNumber & " - " & _BatchData.strBatchDesc
                        Else
                            qtbBatchNumber.Text = strBatchNumber & " not found"
                            qcbBatchNumber.Text = strBatchNumber & " not found"

                        End If
                    ElseIf qcbBatchNumber.SelectedIndex >= 0 Then
                        qtbBatchNumber.Text = qcbBatchNumber.Text

                    End If
                    qcbBatchNumber.Visible = True
                    qtbBatchNumber.Visible = False
                    ' Follows the combo's visibility, which was set to True just above.
                    qcbBatchRefresh.Visible = qcbBatchNumber.Visible

                End If
            End If
            Return True
        End If
    End Function


    ''' <summary>
    ''' Wraps at both ends. "First" goes to row 0; "Prev" from row 0 goes to the last row; "Next"
    ''' from the last row goes to row 0; any other string goes to the last row. For example, with 5
    ''' rows and the current row at 4, "Next" gives row 0.
    ''' </summary>
    Private Sub MoveCursor(ByRef StrDir As String)
        Dim I As Integer
        Dim intCurrentRow As Integer
        Dim intLastRowIndex As Integer
        Dim intNewRow As Integer

        I = 1

        ' The saved vendor number is cleared before another record is loaded.
        _SaveVendorNumber = Nothing
        If I Then
            ' The flag stays False while the row changes and the record reloads, and is set back
            ' to True at the end.
            _loadFormDone = False
            intCurrentRow = _mainForm.ucCreditMemosResults.qgResults.GetCurrentRow
            intLastRowIndex = _mainForm.ucCreditMemosResults.qgResults.GetTotalRows - 1
            If StrDir = "First" Then
                intNewRow = 0
            ElseIf StrDir = "Prev" Then
                If intCurrentRow = 0 Then
                    intNewRow = intLastRowIndex
                Else
                    intNewRow = intCurrentRow - 1
                End If
            ElseIf StrDir = "Next" Then
                If intCurrentRow = intLastRowIndex Then
                    intNewRow = 0
                Else
                    intNewRow = intCurrentRow + 1
                End If
            Else
                intNewRow = intLastRowIndex
            End If
            _mainForm.ucCreditMemosResults.qgResults.GoToRow(intNewRow)
            _mainForm.ucCreditMemosResults.GetCMInfo()
            ' The batch is read from the new row after GetCMInfo has loaded that record.
            strBatchNumber = _mainForm.ucCreditMemosResults.qgResults.GetCellValue(_mainForm.ucCreditMemosResults.qgResults.Columns("colBatch").Index, intNewRow)
            If _BatchData.booEnvironmentSet Then
                GetOpenBatches()
            Else
                ' Without a batch environment, all three batch controls are hidden and the
                ' environment label is shown instead.
                qcbBatchRefresh.Visible = _BatchData.booEnvironmentSet
                qcbBatchNumber.Visible = _BatchData.booEnvironmentSet
                qtbBatchNumber.Visible = _BatchData.booEnvironmentSet
            End If
            lblBatchEnvironment.Visible = Not _BatchData.booEnvironmentSet

            _loadFormDone = True
        End If

    End Sub
    ''' <summary>
    ''' Binds Table1 of the credit memo's detail dataset to the grid and adds the grid's columns
    ''' when col1099 is not yet a combo column. It titles the account column from the district's
    ''' account title. It then fills the 1099 combo from the vendor presets and sets every row to
    ''' "N". Any exception ends the method without a message.
    ''' </summary>
    Public Sub ShowCMDetailResults()
        Dim mColumn As DataGridViewComboBoxColumn
        Dim intIndex As Integer

        Try
            qgCM.Visible = True
            Try
                'This is to preserve the data if the user toggles batch enviorment on and off again
                If Not _loadFormDone Then
                    _PVDetailBindingSource.DataSource = _CMData.PVInfoAsDataset
                Else
                    _loadFormDone = False
                    _PVDetailBindingSource.DataSource = _CMData.PVInfoAsDataset
                    _loadFormDone = True
                End If
            Catch ex As Exception

            End Try

            _PVDetailBindingSource.DataMember = "Table1"

            ' The columns are added only once: when col1099 is missing or is not a combo column.
            ' The data source is cleared first, so the columns are added to an unbound grid.
            If qgCM.Columns("col1099") Is Nothing OrElse qgCM.Columns("col1099").GetType().Name <> "DataGridViewComboBoxColumn" Then
                qgCM.DataSource = Nothing
                qgCM.Columns.AddRange(colAcctLookup, colAcctNumber, colPayment, colDescription, colUseTax, colUseTaxAmt, col1099, colNetPayment, colOverdrawnAmt, colRemainBal, colFundStatus)
            End If

            qgCM.DataSource = _PVDetailBindingSource
            qgCM.Columns("colAcctNumber").HeaderText = objDistrict.AcctTitle.Trim()
            qgCM.Columns("colAcctNumber").HeaderCell.Style.Font = New Font("Courier New", 9, FontStyle.Regular)
            qgCM.Columns("colAcctNumber").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft


            ' The check above ensures col1099 is a combo column before this cast. If the cast
            ' fails, the outer Catch ends the method silently.
            mColumn = DirectCast(qgCM.Columns(qgCM.Columns("col1099").Index), DataGridViewComboBoxColumn)
            mColumn.Items.Clear()
            For intIndex = 0 To UBound(_VendorData._Vendor1099Preset)
                ' Blank preset entries are skipped, so the combo lists only non-blank values.
                If Not (BlankStringValue(_VendorData._Vendor1099Preset(intIndex).li)) Then
                    mColumn.Items.Add(_VendorData._Vendor1099Preset(intIndex).li)
                End If
            Next intIndex
            ' Sets the 1099 value of every row to "N", replacing whatever the bound data held.
            For intIndex = 0 To qgCM.RowCount - 1 Step 1
                qgCM.SetCellValue(qgCM.Columns("col1099").Index, intIndex, "N")
            Next

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the colUseTax combo items in this order: "N", the default rate, then up to two
    ''' vendor rates. Returns False before the form has loaded, when there is no current vendor, or
    ''' when there is no credit memo data; the last case also shows a message.
    ''' </summary>
    Public Function InvokeVendorSearch(Optional ShowErrorMsg As Boolean = True) As Boolean
        Dim mColumn As DataGridViewComboBoxColumn = Nothing

        If Not _ReadyToProcessData Then
            Return False
        Else

            Cursor.Current = Cursors.WaitCursor

            If Not (_CMData Is Nothing) Then


                If qgCM.Columns("colUseTax") IsNot Nothing Then
                    mColumn = DirectCast(qgCM.Columns(qgCM.Columns("colUseTax").Index), DataGridViewComboBoxColumn)
                    mColumn.Items.Clear()
                    mColumn.Items.Add("N")
                    If (BlankStringValue(gDefaultTaxRate)) Then
                        mColumn.Items.Add("Y - 0.000")
                    Else
                        ' gDefaultTaxRate holds two integer digits followed by three decimal
                        ' digits. For example, "07250" becomes "07.250", then 7.250, and the item
                        ' reads "Y - 7.250".
                        mColumn.Items.Add("Y - " & (CDec(Strings.Left(gDefaultTaxRate, 2) & "." & Strings.Right(gDefaultTaxRate, 3))))
                    End If

                End If


                If Not CurrVendorRecord Is Nothing Then
                    Try

                        GetUseTax()
                        ' A vendor rate is added only when it is positive and the use-tax column
                        ' exists.
                        If _UseTax1 > 0 AndAlso mColumn IsNot Nothing Then
                            mColumn.Items.Add("1 - " & Format(_UseTax1, STR_00))
                        End If

                        If _UseTax2 > 0 AndAlso mColumn IsNot Nothing Then
                            mColumn.Items.Add("2 - " & Format(_UseTax2, STR_00))
                        End If

                        CloseProgress()
                    Catch ex As Exception

                    End Try
                Else

                    Return False

                End If
            Else
                MsgBox("No payment records found", MsgBoxStyle.Exclamation)
                EntryPoint._mainForm.DisplayStatus("No payment records found", "", False, False)
                CloseProgress()
                Return False
            End If

        End If
        ' Reached only on the success path, where the wait cursor is reset.
        Cursor.Current = Cursors.Default
        Application.DoEvents()
        Return True
    End Function

    ''' <summary>
    ''' Copies the first two UTaxRate entries of the current vendor. With no vendor, both rates are
    ''' set to zero.
    ''' </summary>
    Public Sub GetUseTax()
        If Not CurrVendorRecord Is Nothing Then
            _UseTax1 = CurrVendorRecord.Value.UTaxRate(0)
            _UseTax2 = CurrVendorRecord.Value.UTaxRate(1)
        Else
            _UseTax1 = 0
            _UseTax2 = 0
        End If
    End Sub
    Private Sub frmCMInfo_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If BackgroundWorker2.IsBusy AndAlso Not BackgroundWorker2.CancellationPending Then
            ' CancelAsync throws InvalidOperationException when WorkerSupportsCancellation is
            ' False, so support is turned on just before the request.
            BackgroundWorker2.WorkerSupportsCancellation = True
            BackgroundWorker2.CancelAsync()
        End If

        ' The window position and size are saved only from the normal window state. In any other
        ' state, an empty string is passed in place of the saved location field.
        If Me.WindowState = FormWindowState.Normal Then

            Try

                SaveColumnWidthsLocSize(Me, qgCM, _CMData.frmCMColumnWidths, _CMData.frmCMLocSize, Nothing, Nothing)

            Catch ex As Exception

            End Try

        Else

            Try
                Dim strEmpty As String = ""
                SaveColumnWidthsLocSize(Me, qgCM, _CMData.frmCMColumnWidths, strEmpty, Nothing, Nothing)

            Catch ex As Exception

            End Try

        End If
        WindowMenu_Add(Me, "", True)

        Try

            RemoveHandlersForTELTANORTextBoxKeyup(Me)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub frmCMInfo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' If there are unsaved changes and the user declines to close, the close is cancelled and
        ' the closing and validation flags are reset, so the form stays usable.
        If _isDirty AndAlso Not ConfirmClose("Credit Memo (CM)") Then
            _SkipValidation = False
            _FormIsClosing = False
            e.Cancel = True
        Else
            ' Otherwise the form is hidden and marked as closing, and the pending search request
            ' is dropped.
            Me.Visible = False
            If _NeedASearch And _mainForm.ucCreditMemosResults._PVBindingSource.Count > 0 Then

            End If
            _NeedASearch = False
            _FormIsClosing = True
        End If

    End Sub


    ''' <summary>
    ''' Order matters in this handler. _ReadyToProcessData is set only after the mode-specific setup
    ''' and the detail grid are built, and it comes before RegisterEventDelegates and
    ''' GetOpenBatches.
    ''' </summary>
    Private Sub frmCMInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        _originalCMData = _CMData
        SetFY()

        ' The batch environment is read before the batch list is filled.
        ' _BatchData.booEnvironmentSet decides later whether batch controls show at all.
        _currBatchEnvironment = CreditMemosInfo.GetBatchEnvironment()
        EnforceBatchEnvironment()
        PopulateBatchesDropDown()

        Try
            SetupColumnsLocSize(Me, qgCM, _CMData.frmCMColumnWidths, _CMData.frmCMLocSize, Nothing, Nothing)

        Catch ex As Exception

        End Try
        _booCheckVendorNumber = False


        _IsOverrideMode = False

        SetUpStatusStrips()
        SplitContainer1.BringToFront()

        SetupIcons()
        qgCM.Editable = False
        Mode = _CMMode


        ' Add mode starts a blank record. Record navigation is hidden, and the grid is editable
        ' and allows rows to be added and deleted.
        If Mode = DATA_FORM_MODE.ADD_RECORD_MODE Then
            _VendorData.GetVendorSecurity()

            DisplayExtraInfo("not supplied", "not supplied", "", "not supplied")
            lblAuditInfo.Visible = False

            qdpInvoiceDate.ClearDate()

            ' The invoice date defaults to the global software date unless that is the zero date.
            ' The force-date option then locks the date picker to that value.
            If isZeroDate(__GlobalSoftwareDate) Then
                qdpInvoiceDate.ClearDate()
            Else
                qdpInvoiceDate.Value = __GlobalSoftwareDate
            End If
            If _BCUPDTUserSec.ProgramOptionForceDate Then
                qdpInvoiceDate.Enabled = False
                qdpInvoiceDate.Value = __GlobalSoftwareDate
            End If
            qdpPaymentDue.ClearDate()

            tsSeparator1.Visible = False

            tsbFirst.Visible = False
            tsbPrevious.Visible = False
            tsbNext.Visible = False
            tsbLast.Visible = False

            qgCM.Columns("colAcctLookup").Visible = True
            tsbDeleteRow.Enabled = True
            tsbDelete.Visible = False
            tsbChange.Visible = False
            tsbInspect.Visible = False
            qgCM.AllowAddNew = True
            qgCM.AllowUserToAddRows = True
            qgCM.AllowUserToDeleteRows = True
            cmdPaymentInformation(_mode)
            ' Any detail lines are dropped before the grid data is built for the new record.
            _CMData._PVDetailData = Nothing
            _CMData.AddPVDetailDataToGrid()
            ShowCMDetailResults()
            qcbBatchNumber.Enabled = True
            qcbBatchNumber.Editable = True


            qtbDescription.Enabled = True
            qtbDescription.Editable = True
            qcbBatchRefresh.Enabled = True
            UcVendorDisplay1.Editable = True
            qgCM.Enabled = True
            qgCM.Editable = True
            ToolTip1.SetToolTip(qgCM, "")
            SetAccountQ(0)
        Else
            ' Other modes open read-only. Both save actions are disabled, and the grid cannot add
            ' or delete rows.
            lblAuditInfo.Visible = True
            qgCM.Columns("colAcctLookup").Visible = False
            tsbDeleteRow.Enabled = False
            tsbSaveandStay.Enabled = False
            tsbSaveandReturn.Enabled = False
            tsbDelete.Visible = True
            tsbChange.Visible = True
            tsbInspect.Enabled = False
            tsbInspect.Visible = True
            qgCM.AllowAddNew = False
            qgCM.AllowUserToAddRows = False
            qgCM.AllowUserToDeleteRows = False
            cmdPaymentInformation(_mode)
            EnableDelete()
        End If
        ' Menu items copy the visibility and enabled state of their toolbar buttons, which were
        ' set per mode above.
        FirstRecordMenuItem.Visible = tsbFirst.Visible
        PreviousRecordMenuItem.Visible = tsbPrevious.Visible
        NextRecordMenuItem.Visible = tsbNext.Visible
        LastRecordMenuItem.Visible = tsbLast.Visible
        ChangeMenuItem.Visible = tsbChange.Visible
        InspectMenuItem.Visible = tsbInspect.Visible

        SaveAndStayMenuItem.Enabled = tsbSaveandStay.Enabled
        SaveAndReturnMenuItem.Enabled = tsbSaveandReturn.Enabled
        InspectMenuItem.Enabled = tsbInspect.Enabled

        ' From here on, GetOpenBatches and InvokeVendorSearch do their work instead of returning
        ' False.
        _ReadyToProcessData = True
        RegisterEventDelegates()
        If _BatchData.booEnvironmentSet Then
            GetOpenBatches()
        Else
            qcbBatchRefresh.Visible = _BatchData.booEnvironmentSet
            qcbBatchNumber.Visible = _BatchData.booEnvironmentSet
            qtbBatchNumber.Visible = _BatchData.booEnvironmentSet
        End If
        lblBatchEnvironment.Visible = Not _BatchData.booEnvironmentSet

        'do separately for when the tsbChange button is hidden.
        ChangeMenuItem.Enabled = tsbChange.Enabled

        GetUserSecurity()
        PopulateWarrantNumbers()
        If Mode <> DATA_FORM_MODE.ADD_RECORD_MODE Then
            ' For an existing record, each distinct non-blank warrant number on its detail lines
            ' is added to the list that PopulateWarrantNumbers filled.
            For intIndex As Integer = 0 To UBound(_CMData._PVDetailData)
                Dim sWarrantNo = ""
                sWarrantNo = _CMData._PVDetailData(intIndex).PVDetail.ApdtWrNo
                If Not (BlankStringValue(sWarrantNo)) Then

                    If Not qcbWarrantNo.Items.Contains(sWarrantNo) Then
                        qcbWarrantNo.Items.Add(sWarrantNo)

                    End If
                End If

            Next

        End If

        ' "00000000" is added when absent, so the list is never empty and index 0 can always be
        ' selected.
        If Not qcbWarrantNo.Items.Contains("00000000") Then
            qcbWarrantNo.Items.Add("00000000")

        End If
        If qcbWarrantNo.Items.Count > 0 Then
            qcbWarrantNo.SelectedIndex = 0
        End If
        DisplayExtraInfo("not supplied", qcbWarrantNo.Text, "not supplied", "not supplied")

        Try


            With qgCM
                If .Columns IsNot Nothing AndAlso .Columns("colAcctNumber") IsNot Nothing Then
                    Dim intColIndex As Integer = .Columns("colAcctNumber").Index()
                    Dim fntHeader As Drawing.Font = .Columns(intColIndex).InheritedStyle.Font()

                    ' The account column is resized only when its width differs from the width
                    ' computed from its header text.
                    Dim intAcctColWidth As Integer = GetGridColumnHeaderTextWidth(qgCM, "", intColIndex, fntHeader, 3, "X"c)
                    If .Columns("colAcctNumber").Width <> intAcctColWidth Then
                        .Columns("colAcctNumber").Width = intAcctColWidth
                    End If

                End If

            End With
        Catch ex As Exception

        End Try

        SetupGridColumnHeaderAlignments(qgCM, qgCM.Columns("colAcctNumber").Index)

        ReloadAccountClassCombo(qacAccount)
        Me.Text = _FormCaption
        Try
            With SplitContainer1
                ' The split container extends to 10 pixels above the lower status strip. Its fixed
                ' splitter sits below the vendor display plus the audit label's height, and the
                ' grid fills Panel2 under the grid toolbar.
                .Height = _SSManager.LowerStatusStrip.Top - 10 - .Top
                .SplitterDistance = UcVendorDisplay1.Top + UcVendorDisplay1.Height + lblAuditInfo.Height
                .IsSplitterFixed = True
                qgCM.Location = New Point(0, (tsGrid.Top + tsGrid.Height))
                qgCM.Size = New Size(.Panel2.Width, .Panel2.Height - qgCM.Top - 1)
            End With

        Catch ex As Exception

        End Try

        Try

            AddHandlersForTELTANORTextBoxKeyup(Me)

        Catch ex As Exception

        End Try
        ' Both flags are set last, once every control has been populated and laid out.
        _loadFormDone = True
        _FormLoaded = True
        WindowMenu_Add(Me, "Credit Memo", False)

    End Sub


End Class
