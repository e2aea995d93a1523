' Loads one transaction's header data into the form's controls, fetches batch and audit details
' from the server, and steps through the main form's search results. RefreshData is the central
' path: it can re-run the search for a single transaction number, then calls
' PopulateWarrantNumbers, LoadOpenBatches, SetValues, SetGridVendorNames and SetEnabled in that
' order, and its Finally block runs SetupColumnsByTransType. MoveCursor picks a row from the
' results grid, copies its item and vendor values into the shared _RCData header, and calls
' RefreshData to reload. cmdChange and cmdInspect always set _RCMode and _mode together and switch
' the editing state of controls. Fields such as _BatchData, _BatchNumber, _currBatchEnvironment,
' _KeepMsg and _MoveMsg are shared across these methods, so their order of calls matters.
Option Strict Off
Option Explicit On
Imports System.Text
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.Validation.ConstSpecialCharactersAP
Imports TELTANORSystem.TELTANORExceptions
Imports Microsoft.VisualBasic.Compatibility
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.Controls
Imports System.ServiceModel
Imports System.ComponentModel

Partial Public Class frmRevCash
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region "Private Methods"

    ''' <summary>
    ''' Copies the loaded _RCData header into the controls, resolves the batch display, vendor and
    ''' audit line, and binds the detail grid and warrant list. An error in the main block shows a
    ''' message box, but DisplayTotalPayment and DisplayLineNumbers still run afterwards because
    ''' they sit outside the Try.
    ''' </summary>
    Private Sub SetValues()
        Try

            ' Reset first so controls that are not set below, such as the local-use box, warrant
            ' list and grid, do not keep the previous record's values.
            ResetValues()

            qgPV.Columns(COLN_DISCOUNT).Visible = False

            qtbTNXNo.Text = _RCData._RevCashRCHeaderData.RevCashRCHeader.No
            TeltanorLabel1.Text = _TnxType & " #:"
            ' it doesn't need the prior rc no

            DisplayExtraInfo("not supplied", "not supplied", FormatTELTANORDateString(_RCData._RevCashRCHeaderData.RevCashRCHeader.DatePaid), "not supplied")
            ' _currFY is kept because RefreshData reuses it as the FiscalYear search parameter
            ' when it searches again.
            _currFY = _RCData._RevCashRCHeaderData.RevCashRCHeader.YrNo
            qtbFY.Text = _currFY

            ' A zero date means no invoice date. In that case the picker is cleared and whatever
            ' it now shows becomes _PreviousInvoiceDate, so later comparisons start from the
            ' cleared state.
            If Not isZeroDate(_RCData._RevCashRCHeaderData.RevCashRCHeader.InvDate) Then
                qdpInvoiceDate.Value = _RCData._RevCashRCHeaderData.RevCashRCHeader.InvDate
                _PreviousInvoiceDate = _RCData._RevCashRCHeaderData.RevCashRCHeader.InvDate
            Else
                qdpInvoiceDate.ClearDate()
                _PreviousInvoiceDate = qdpInvoiceDate.DateOnScreen
            End If


            If Not isZeroDate(_RCData._RevCashRCHeaderData.RevCashRCHeader.PaymentDueDate) Then
                qdpPaymentDue.Value = _RCData._RevCashRCHeaderData.RevCashRCHeader.PaymentDueDate
            Else
                qdpPaymentDue.ClearDate()
            End If

            ' Pads the batch to four digits, for example 12 becomes "0012". This is the same form
            ' that is compared against combo items and _BatchData._batchNo.
            _BatchNumber = Format(_RCData._RevCashRCHeaderData.RevCashRCHeader.Batch, "0000")

            ' Clearing the selection first means a failed SelectItemByString leaves nothing
            ' selected, not the previous record's batch.
            qcbBatchNumber.SelectedIndex = -1
            SelectItemByString(qcbBatchNumber, _BatchNumber, True, True, -1)

            ' The handler is invoked directly with no sender, so fields that depend on the batch
            ' update even when the selected index did not change.
            qcbBatchNumber_SelectedIndexChanged(Nothing, New System.EventArgs())

            ' GetBatchInfo fills _BatchData. An empty description is treated as the batch not
            ' being found.
            GetBatchInfo(_BatchNumber)
            _BatchDesc = _BatchData.strBatchDesc

            ' For example, batch "0012" with description "Supplies" shows "0012 - Supplies", and
            ' with no description it shows "0012 not found".
            If _BatchDesc <> "" Then
                qtbBatchNumber.Text = _BatchNumber & " - " & _BatchData.strBatchDesc
                'If there is an error that caused the system autocompletion to change (selected index changed)
                If _mode = DATA_FORM_MODE.DF_INSPECT AndAlso Mid(qcbBatchNumber.Text, 1, 4) <> _BatchData._batchNo Then
                    qcbBatchNumber.Text = qtbBatchNumber.Text
                End If
            Else
                qtbBatchNumber.Text = _BatchNumber & " not found"
            End If

            qtbLocalUse.Text = ""

            If Trim(_RCData.RevCashForm.TnxType) = "RC" Then
                '    real payments get the audit information from the revCashRC table
                '    and the vendor number and vendor address number
                '    the address number come directly the revCashRC file
                UcVendorDisplay1.VendorNumber = _RCData._RevCashRCHeaderData.RevCashRCHeader.VeNo
                UcVendorDisplay1.VendorAddress = _RCData._RevCashRCHeaderData.RevCashRCHeader.VeAddrNo
                AuditInfo = GetAuditInfo(_RCData._RevCashRCHeaderData.RevCashRCHeader.AuditDate, _RCData._RevCashRCHeaderData.RevCashRCHeader.AuditTime, _RCData._RevCashRCHeaderData.RevCashRCHeader.AuditId, Format(_RCData._RevCashRCHeaderData.RevCashRCHeader.Batch, "0000"))
            Else
                '    this type of transaction doesn't have any fields for audit data directly so
                '    we get it from the main transaction header record

                UcVendorDisplay1.VendorAddress = _RCData._RevCashHeaderData.RevCashHeader.VeAddrNo
                AuditInfo = GetAuditInfo(_RCData._RevCashHeaderData.RevCashHeader.AuditDate, _RCData._RevCashHeaderData.RevCashHeader.AuditTime, _RCData._RevCashHeaderData.RevCashHeader.AuditId, Format(_RCData._RevCashHeaderData.RevCashHeader.Batch, "0000"))
            End If

            ' The discount is filled only for a valid vendor. Otherwise it stays blank from
            ' ResetValues.
            If UcVendorDisplay1.IsVendorValid Then
                qtbDiscount.Text = Format(UcVendorDisplay1.VendorDiscountPct, STR_00)
            End If

            qtbDescription.Text = _RCData._RevCashRCHeaderData.RevCashRCHeader.InvNo

            ' booEnvironmentSet decides whether the batch combo is used at all. Without it, both
            ' batch controls are hidden and lblBatchEnvironment is shown instead.
            If _BatchData.booEnvironmentSet Then
                qcbBatchNumber.Visible = True
                qcbBatchRefresh.Visible = True
                qcbBatchRefresh.Enabled = True
                qtbBatchNumber.Visible = False
                LoadOpenBatches()
                ' Change is allowed only when CanChangeRC agrees and at least one open batch was
                ' loaded into the combo.
                tsbChange.Enabled = CanChangeRC() AndAlso qcbBatchNumber.Items.Count > 0
            Else
                qcbBatchRefresh.Visible = False
                qcbBatchRefresh.Enabled = False
                qcbBatchNumber.Visible = False
                qtbBatchNumber.Visible = False
            End If
            lblBatchEnvironment.Visible = Not _BatchData.booEnvironmentSet

            EnableEditButtons()

            Try
                qgPV.Visible = True

                ' The grid is bound through the binding source to the dataset's "Table1" table.
                _PVDetailBindingSource.DataSource = _RCData.RevCashInfoAsDataset
                _PVDetailBindingSource.DataMember = "Table1"
                'grid fills itself
                Try
                    ' _SettingQGPVDataSource is raised only while DataSource is assigned. It is
                    ' cleared after the inner Try whether or not binding threw, so it cannot stay
                    ' True.
                    _SettingQGPVDataSource = True

                    ' The DataSource is assigned only when the dataset exists and has at least one
                    ' table. Otherwise the grid keeps the cleared state from ResetValues.
                    If Not _RCData.RevCashInfoAsDataset Is Nothing AndAlso
                        _RCData.RevCashInfoAsDataset.Tables.Count > 0 Then

                        qgPV.DataSource = _PVDetailBindingSource
                    End If
                Catch ex As Exception
                End Try
                _SettingQGPVDataSource = False

                ' The account column header takes the district's trimmed account title, shown
                ' left-aligned in a fixed-width font.
                qgPV.Columns(COLN_ACCTNUMBER).HeaderText = objDistrict.AcctTitle.Trim
                qgPV.Columns(COLN_ACCTNUMBER).HeaderCell.Style.Font = New System.Drawing.Font("Courier New", 9, FontStyle.Regular)
                qgPV.Columns(COLN_ACCTNUMBER).HeaderCell.Style.Alignment =
                    DataGridViewContentAlignment.MiddleLeft
                Populate1099Flags()
            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try

            Dim strTemp As String

            ' The header's warrant number is added only when it is numeric and not already in the
            ' list. The first list item is then selected, whichever warrant that is.
            strTemp = _RCData._RevCashRCHeaderData.RevCashRCHeader.WrNo
            If IsNumeric(strTemp) Then
                If Not qcbWarrantNo.Items.Contains(strTemp) Then qcbWarrantNo.Items.Add(strTemp)
            End If

            If qcbWarrantNo.Items.Count > 0 Then qcbWarrantNo.SelectedIndex = 0

            ' Re-issues the extra info using the warrant now selected in qcbWarrantNo.
            DisplayExtraInfo("not supplied", qcbWarrantNo.Text, "not supplied", "not supplied")    'NOTE, LACKS PAY DATE, WARRANT AMOUNT

        Catch ex As Exception
            Console.WriteLine(ex.Message)
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' These run even when the block above failed, so totals and line numbers always reflect
        ' the grid's current contents.
        DisplayTotalPayment()
        DisplayLineNumbers()

    End Sub

    ' Resets all values (except from control callbacks)
    Private Sub ResetValues()

        ' Clear all controls
        If Not _KeepMsg Then DisplayStatus("")
        ' Every control cleared here is repopulated by SetValues when a record is loaded.
        qtbBatchNumber.Text = ""
        qtbDescription.Text = ""

        qtbDiscount.Text = ""
        qtbLocalUse.Text = ""
        ' With autonumbering on, the transaction box shows the "*AUTO*" placeholder instead of
        ' being left blank.
        If _AutonumberOn Then
            qtbTNXNo.Text = "*AUTO*"
        Else
            qtbTNXNo.Text = ""
        End If

        qcbLocalUse.Clear()

        UcVendorDisplay1.VendorNumber = ""
        qcbWarrantNo.Clear()

        DisplayExtraInfo("not supplied", qcbWarrantNo.Text, "not supplied", "not supplied")    'NOTE, LACKS PAY DATE, WARRANT AMOUNT


        qgPV.ClearGrid()

        ' Clearing the dirty flag last means that blanking the controls does not count as a user
        ' edit.
        ClearDirtyFlag()

    End Sub
    ''' <summary>
    ''' Returns true if successfully loads the open batches for the revolving charge from the server.
    ''' Loads the combo box and updates other screen fields dependent on that.
    ''' </summary>
    Private Function LoadOpenBatches() As Boolean
        ' If _BatchNumber is blank, FindString is skipped and this keeps its default of 0. In
        ' inspect mode the first combo item is then selected whenever the combo has items.
        Dim intShouldBeIndex As Integer
        ' Returns False without touching the combo until the form is ready to process data.
        If Not _ReadyToProcessData Then Return False

        'adds the custom property to the item
        PopulateBatchesDropDown()

        ' In add mode the preferred reuse batch is selected, or the selection is left empty. The
        ' handler is then called so dependent fields follow the selection.
        If Mode = DATA_FORM_MODE.DF_ADD Then

            If _PrefReuseBatch Then
                SelectItemByString(qcbBatchNumber, ReuseBatch, True, True, -1)
            Else
                qcbBatchNumber.SelectedIndex = -1
            End If

            qcbBatchNumber_SelectedIndexChanged(Nothing, New System.EventArgs())

            qcbBatchNumber.Visible = True
            qtbBatchNumber.Visible = False
        ElseIf _mode = DATA_FORM_MODE.DF_CHANGE Then
            qcbBatchNumber.Editable = True
        ElseIf _mode = DATA_FORM_MODE.DF_INSPECT Then
            qcbBatchNumber.Editable = False

            ' the item is created (if necessary) and the Tag holds the metadata
            If Not TELTANORSystem.TELTANORNetBase.CoreRoutines.BlankStringValue(_BatchNumber) Then intShouldBeIndex = qcbBatchNumber.FindString(_BatchNumber)         ' look for it to use as the selected item
            ' If the batch is missing from the open-batch list, the batch info is fetched, the
            ' text box shows its description or "not found", and the function returns False
            ' without selecting any item.
            If intShouldBeIndex = -1 Then 'remember the index or a -1 (AutoComplete on the cbo searches the list far two characters)
                If Not TELTANORSystem.TELTANORNetBase.CoreRoutines.BlankStringValue(_BatchNumber) Then

                    GetBatchInfo(_BatchNumber)
                    intShouldBeIndex = qcbBatchNumber.FindString(_BatchNumber)
                    _BatchDesc = _BatchData.strBatchDesc

                    If _BatchDesc <> "" Then
                        qtbBatchNumber.Text = _BatchNumber & " - " & _BatchData.strBatchDesc
                    Else
                        qtbBatchNumber.Text = _BatchNumber & " not found"
                    End If

                    Return False
                End If
            Else
                'if the index is in range of items in the combo, select the item
                If qcbBatchNumber.Items.Count > intShouldBeIndex Then qcbBatchNumber.SelectedIndex = intShouldBeIndex
            End If
        End If
        ' Lets pending UI messages, such as the combo repaint, run before returning.
        Application.DoEvents()

        Return True
    End Function

    Private Sub SetEnabled()

        If _RCMode <> DATA_FORM_MODE.DF_ADD Then
            Dim hold As Boolean = HPYesNoToBoolean(_RCData._RevCashRCHeaderData.RevCashRCHeader.Hold)
        End If

    End Sub

    ''' <summary>
    ''' Builds one status line such as "&lt;type&gt; last updated &lt;date&gt; at &lt;time&gt; by
    ''' &lt;id&gt;.  [Batch: 0012; Status: ...]". It then adds the held marker and either the fixed
    ''' balance-transaction label or a batch due-date status.
    ''' </summary>
    Private Function GetAuditInfo(ByVal auditDate As Date, ByVal auditTime As Integer, ByVal auditID As String, ByVal batchNumber As String) As String
        Dim sb As StringBuilder = New StringBuilder

        ' verify batch info
        GetBatchInfo(batchNumber)

        ' get batch environment
        If _currBatchEnvironment Is Nothing Then
            ' The batch environment is fetched once and cached. A failed call leaves it Nothing,
            ' which suppresses both the batch section and the due-date section.
            Try
                _currBatchEnvironment = GlobalServerCalls.GetBatchEnvironments(EntryPoint._MySocketProxy,
                        New GlobalServerCalls.GetBatchEnvironmentParms(TELTANORClass.UserDiNo, TELTANORClass.UserYear, False))(0)
            Catch ex As Exception
                _currBatchEnvironment = Nothing
            End Try
        End If

        With sb
            ' add transaction
            .Append(_TnxType & " last updated ")
            If Not isZeroDate(auditDate) Then
                .Append(FormatTELTANORDateString(auditDate))
            Else
                .Append("<unknown date>")
            End If

            ' add time
            .Append(" at " & MakeTime(auditTime))

            ' add audit id
            .Append(" by  " & auditID)

            ' add batch
            ' note: only if have batch
            If Not _currBatchEnvironment Is Nothing AndAlso Not _currBatchEnvironment.BatchType = 0 Then

                'Check if the batch is out of balance/or unbalanced
                .Append(".  [Batch: " & batchNumber)

                ' The status stays UNKNOWN when the lookup throws or returns Nothing. The lookup
                ' uses the header's Batch value as plain text, not the padded batchNumber
                ' argument.
                Dim userStatus As GlobalServerCalls.BatchRecord.BatchStatus = GlobalServerCalls.BatchRecord.BatchStatus.UNKNOWN
                Try
                    _currBatch = GlobalServerCalls.GetBatchRecord(EntryPoint._MySocketProxy, New GlobalServerCalls.GetBatchRecordParms(TELTANORClass.UserDiNo, TELTANORClass.UserYear, _RCData._RevCashRCHeaderData.RevCashRCHeader.Batch.ToString))
                    If Not _currBatch Is Nothing Then userStatus = _currBatch.Status
                Catch ex As Exception
                    Console.WriteLine(ex.Message)
                End Try

                .Append("; Status: " & userStatus.ToString)
                .Append("]")
            End If

            ' The held marker is appended whenever the header's Hold flag converts to True.
            If HPYesNoToBoolean(_RCData._RevCashRCHeaderData.RevCashRCHeader.Hold) Then
                .Append(" <" & _TnxType & " Held>")
            End If

            ' A _TransType of "B" always gets the fixed label. Every other type may get the
            ' due-date status instead.
            If _TransType = "B" Then
                .Append(" Increase RC Balance Transaction")
            Else
                'Appends the status of the chosen Batch type for the chosen revolving charge.
                Try
                    If _BatchData.booEnvironmentSet Then
                        If Not _currBatchEnvironment Is Nothing AndAlso Not _currBatchEnvironment.BatchType = 0 AndAlso Not _RCData Is Nothing AndAlso Not (_RCData._RevCashRCHeaderData.RevCashRCHeader.No Is Nothing) Then
                            Dim auditDueDateStatus As String = ""

                            Dim invDueDateCode = _RCData._RevCashRCHeaderData.RevCashRCHeader.XDdStatus

                            ' This GetBatchInfo overload reloads _BatchData using the header's own
                            ' district, year and batch.
                            GetBatchInfo(_RCData._RevCashRCHeaderData.RevCashRCHeader.DiNo, _RCData._RevCashRCHeaderData.RevCashRCHeader.YrNo,
                                    _RCData._RevCashRCHeaderData.RevCashRCHeader.Batch.ToString)

                            ' The due-date status is added only when the reloaded batch matches
                            ' the header's padded batch and is of type "X".
                            If _BatchData._batchNo = Format(_RCData._RevCashRCHeaderData.RevCashRCHeader.Batch, "0000") AndAlso
                                        _BatchData._batchType = "X" Then 'Checks if the Revolving charge has the same batch type for every Batch Due consistency

                                ' Every branch appends the description of XDdStatus from
                                ' GetStatusDescription. Any exception in this block is swallowed,
                                ' and the line is returned without the due-date part.
                                Select Case Trim(_RCData._RevCashRCHeaderData.RevCashRCHeader.XDdStatus).ToUpper
                                    Case "", "T", "R"       'Only appends a payment suggestion if the batch duedate's status is in "To Be" or "" value
                                        'Depending on the transaction's due date status, shows "[] Batch Due-Date status" based on payment status.
                                        auditDueDateStatus = APPTCDInfo.APTransaction.GetStatusDescription(invDueDateCode)
                                        .Append(",  [Batch Due-Date status: " & auditDueDateStatus & "]")
                                    Case Else
                                        auditDueDateStatus = APPTCDInfo.APTransaction.GetStatusDescription(invDueDateCode)
                                        .Append(",  [Batch Due-Date status: " & auditDueDateStatus & "]")
                                End Select
                            End If
                        End If
                    End If
                Catch ex As Exception

                End Try
            End If
        End With

        Return sb.ToString
    End Function

    ''' <summary>
    ''' When SearchAgain is True, the search is re-run for exactly one transaction number. When it
    ''' is False, no server search is made and _VendorSearchIsDone is set for SetGridVendorNames.
    ''' Inspect switches the form mode before anything is loaded.
    ''' </summary>
    Private Sub RefreshData(ByVal SearchAgain As Boolean, Optional ByVal Inspect As Boolean = False, Optional ByVal NewRCNo As String = "")
        Dim strTnxCmd As String

        Try

            ClearDirtyFlag()
            If _MoveMsg = "" Then DisplayStatus("Refreshing Data ...")

            If Inspect Then SetFormMode(DATA_FORM_MODE.DF_INSPECT)

            If SearchAgain Then

                ' Every criterion is reset so that earlier search filters cannot exclude the
                ' record. FiscalYear is assigned twice, and the final value is _currFY.
                _RCData.SearchParms.BatchHiNumber = ""
                _RCData.SearchParms.BatchLoNumber = ""
                _RCData.SearchParms.DateEnteredHi = Nothing
                _RCData.SearchParms.DateEnteredLo = Nothing
                _RCData.SearchParms.DatePaidHi = Nothing
                _RCData.SearchParms.DatePaidLo = Nothing
                _RCData.SearchParms.Description = ""
                _RCData.SearchParms.Filler = ""
                _RCData.SearchParms.FiscalYear = ""
                _RCData.SearchParms.InvDateHi = Nothing
                _RCData.SearchParms.InvDateLo = Nothing
                _RCData.SearchParms.PaymentDueHi = Nothing
                _RCData.SearchParms.PaymentDueLo = Nothing
                _RCData.SearchParms.TransType = TransType
                _RCData.SearchParms.UnpaidOnlyFlag = ""
                _RCData.SearchParms.VendorHiNumber = ""
                _RCData.SearchParms.VendorLoNumber = ""
                _RCData.SearchParms.VendorName = ""
                _RCData.SearchParms.District = TELTANORClass.UserDiNo
                _RCData.SearchParms.FiscalYear = _currFY
                ' NewRCNo takes priority over the current number, and the low and high bounds are
                ' set to the same value. With neither available the method exits early, though the
                ' Finally block still runs.
                If NewRCNo <> "" Then
                    _RCData.SearchParms.TNXLoNumber = NewRCNo
                    _RCData.SearchParms.TNXHiNumber = NewRCNo
                ElseIf Not _RCData._RevCashRCHeaderData.RevCashRCHeader.No Is Nothing Then
                    _RCData.SearchParms.TNXLoNumber = _RCData._RevCashRCHeaderData.RevCashRCHeader.No
                    _RCData.SearchParms.TNXHiNumber = _RCData._RevCashRCHeaderData.RevCashRCHeader.No
                Else
                    Exit Sub
                End If

                ' Cmd command here
                strTnxCmd = _RCData.GetTypeCmd()
                ' The type command must be exactly two numeric characters, for example "05".
                ' Anything else ends the refresh silently.
                If strTnxCmd.Length <> 2 OrElse Not IsNumeric(strTnxCmd) Then
                    Exit Sub
                End If

                _RCData.Search(EntryPoint._MySocketProxy, strTnxCmd, "01")

                ' A missing or different record only produces a status message. The screen is
                ' still redisplayed from whatever _RCData now holds.
                If _RCData Is Nothing OrElse _RCData._RevCashRCHeaderData.RevCashRCHeader.No Is Nothing OrElse _RCData._RevCashRCHeaderData.RevCashRCHeader.No <> _RCData.SearchParms.TNXLoNumber Then
                    DisplayStatus("RefreshData couldn't find RC #" & _RCData.SearchParms.TNXLoNumber)
                End If
            Else
                _VendorSearchIsDone = True
            End If


            ' populate warrant numbers
            PopulateWarrantNumbers()

            '  Get open batches available
            LoadOpenBatches()

            ' setup screen (main panel) based on search results
            SetValues()
            SetGridVendorNames()
            ' Reset right after SetGridVendorNames so the flag applies only to this refresh.
            _VendorSearchIsDone = False

            ' call SetEnabled last to account for buttons that should be disabled
            SetEnabled()

            tsbChange.ToolTipText = "Change " & _TnxType & " [Ctrl+F9]"
            ' The progress display is closed on both the success path and the error path.
            Call TELTANORGlobal.CloseProgress()

            If _MoveMsg = "" Then
                DisplayStatus("")
            End If

        Catch ex As Exception
            Call TELTANORGlobal.CloseProgress()
            DisplayStatus("")
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

            ' Runs on every exit, including the early Exit Sub paths, so the column layout always
            ' matches the transaction type.
            SetupColumnsByTransType()

        End Try

    End Sub

    ' Move Cursor: First, Previous, Next or Last RC Record
    Private Sub MoveCursor(ByRef StrDir As String)

        Dim strTemp As String
        Dim StrTemp2 As String = ""
        Dim intStart As Integer
        Dim intEnd As Integer
        Dim Cancel As Integer
        Dim ContinueLoop As Integer
        Dim I As Integer

        ' With an empty results grid there is nothing to move to, so the method stops before
        ' asking about unsaved changes.
        If EntryPoint._mainForm.ucRevCashPaymentsResults.qgResults.RowCount = 0 Then
            DisplayStatus("The are no transactions in the search results")
            Exit Sub
        End If

        If _mode <> DATA_FORM_MODE.DF_INSPECT AndAlso _IsDirty Then
            ' Unsaved edits outside inspect mode need confirmation. Declining ends the method
            ' before anything changes.
            Cancel = Not ConfirmChangeOfMode(_mode, DATA_FORM_MODE.DF_INSPECT)
            If Cancel Then Exit Sub
        End If

        'Changing the move cursor icon to the wait cursor
        Dim ChangeCursor As Boolean = If(Me.Cursor.Handle <> System.Windows.Forms.Cursors.WaitCursor.Handle, True, False)

        ' The body runs at most once, because every path ends in Exit While. For example, with 5
        ' rows and the current row at 4, "Next" selects row 0 when wrapping is checked. Otherwise
        ' it leaves with "Already on last record".
        ContinueLoop = 1
        While ContinueLoop <> 0
            EnableMove(False)

            If ChangeCursor Then
                Me.Cursor = Cursors.WaitCursor
            End If

            _KeepMsg = True
            DisplayStatus("Getting " & StrDir & " record ...")

            With EntryPoint._mainForm.ucRevCashPaymentsResults
                intStart = .qgResults.GetCurrentRow
                intEnd = .qgResults.GetTotalRows - 1

                ' Any direction other than First, Previous or Next is treated as Last.
                If StrDir = "First" Then
                    I = 0
                ElseIf StrDir = "Previous" Then
                    If intStart = 0 Then
                        If mnuOptions_WrapRecords.CheckState = System.Windows.Forms.CheckState.Checked Then
                            I = intEnd
                        Else
                            StrTemp2 = "Already on first record"
                            Exit While
                        End If
                    Else
                        I = intStart - 1
                    End If
                ElseIf StrDir = "Next" Then
                    If intStart = intEnd Then
                        If mnuOptions_WrapRecords.CheckState = System.Windows.Forms.CheckState.Checked Then
                            I = 0
                        Else
                            StrTemp2 = "Already on last record"
                            Exit While
                        End If
                    Else
                        I = intStart + 1
                    End If
                Else
                    I = intEnd
                End If
                .qgResults.GoToRow(I)
                ' strRC is the item number of the chosen row. It becomes the header's No, which
                ' RefreshData then searches for.
                Dim strRC As String = (.qgResults.GetCellValue(.qgResults.Columns("colItemNo").Index, I)).ToString
                strTemp = (.qgResults.GetCellValue(.qgResults.Columns("colItemNo").Index, I)).ToString

                _MoveMsg = "Getting " & strRC & " ..."
                DisplayStatus(_MoveMsg)
                Application.DoEvents()

                Dim strVeNo As String = (.qgResults.GetCellValue(.qgResults.Columns("colVendor").Index, I)).ToString
                _RCData._RevCashRCHeaderData.RevCashRCHeader.No = strRC
                ' The vendor cell is split into a six-character number and a two-character
                ' address. "12345601" gives "123456" and "01", while "123" gives "123000" and
                ' "23".
                _RCData._RevCashRCHeaderData.RevCashRCHeader.VeNo = (strVeNo & "000000").Substring(0, 6)
                _RCData._RevCashRCHeaderData.RevCashRCHeader.VeAddrNo = Strings.Right("00" & strVeNo, 2)

            End With
            ' Reloads in inspect mode by searching again for the number just copied into the
            ' header.
            RefreshData(True, True)
            Exit While

        End While
        ' The move buttons are re-enabled even when the loop ended at a boundary without moving.
        EnableMove(True)
        If _mode <> DATA_FORM_MODE.DF_INSPECT Then cmdInspect()
        DisplayStatus(StrTemp2)
        _KeepMsg = False
        ' The mode is forced to inspect after the move, whether or not cmdInspect ran.
        _mode = DATA_FORM_MODE.DF_INSPECT

        Dim strReason As String = ""
        ' Delete availability is recomputed for the newly loaded record. strReason receives the
        ' reason but is not shown here.
        mnuOptions_DeleteRC.Enabled = CanDeleteRC(strReason)

        If ChangeCursor Then
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Keeps the toolbar buttons and the matching menu items in step, so navigation cannot start
    ''' while a move is in progress.
    ''' </summary>
    Private Sub EnableMove(ByVal Enabled As Boolean)

        tsbFirst.Enabled = Enabled
        tsbPrevious.Enabled = Enabled
        tsbNext.Enabled = Enabled
        tsbLast.Enabled = Enabled

        mnuOptions_FirstRecord.Enabled = Enabled
        mnuOptions_PreviousRecord.Enabled = Enabled
        mnuOptions_NextRecord.Enabled = Enabled
        mnuOptions_LastRecord.Enabled = Enabled

    End Sub
    Private Sub cmdChange()

        Dim hold As Boolean = HPYesNoToBoolean(_RCData._RevCashRCHeaderData.RevCashRCHeader.Hold)
        ' Save buttons and control editing are enabled only when the application is writable.
        EnableSaveButtons(SystemSecurityManager.IsApplicationWritable())
        If Not _KeepMsg Then DisplayStatus("")


        _RCMode = DATA_FORM_MODE.DF_CHANGE
        _mode = _RCMode
        DisplayMode(DATA_FORM_MODE.DF_CHANGE, "")
        EnableControlsForEditing(SystemSecurityManager.IsApplicationWritable())

        ' New detail rows may be added only while IsRCUnpaid returns True.
        If IsRCUnpaid() Then
            qgPV.AllowAddNew = True
            qgPV.AllowUserToAddRows = True
        Else
            qgPV.AllowAddNew = False
            qgPV.AllowUserToAddRows = False
        End If

        ' The payment-due date is locked by default. It is unlocked only when the selected batch's
        ' Tag metadata has type "X" and the user's security setting allows it. A failure reading
        ' the Tag leaves it locked.
        qdpPaymentDue.Enabled = False
        qdpPaymentDue.Editable = False
        qdpPaymentDue.DateTextBox.TabStop = False

        If qcbBatchNumber.Visible AndAlso _mode <> DATA_FORM_MODE.DF_INSPECT AndAlso qcbBatchNumber.SelectedIndex >= 0 Then
            Try
                Dim batchMetadata As GlobalServerCalls.BatchMetaData = TryCast(qcbBatchNumber.ListItemTag(qcbBatchNumber.SelectedIndex), GlobalServerCalls.BatchMetaData)
                If Not batchMetadata Is Nothing AndAlso (batchMetadata.BatchType = "X" And _APDCTLUserSec.Allow_a_Non_Zero_Batch_to_be_the_Revolving_Batch) Then
                    qdpPaymentDue.Enabled = True
                    qdpPaymentDue.Editable = True
                    qdpPaymentDue.DateTextBox.TabStop = True
                End If
            Catch ex As Exception
            End Try
        End If

    End Sub

    Private Sub cmdInspect()

        Dim bChanged As Boolean

        ' The dirty state is captured before ClearDirtyFlag erases it. If there were edits, the
        ' record is reloaded from the server, so they are discarded.
        If IsDirty() Then bChanged = True
        ClearDirtyFlag()

        If Not _KeepMsg Then DisplayStatus("")
        EnableSaveButtons(False)

        _RCMode = DATA_FORM_MODE.DF_INSPECT
        _mode = _RCMode
        DisplayMode(DATA_FORM_MODE.DF_INSPECT, "")

        ' Inspect mode never allows new grid rows, whatever state cmdChange left behind.
        qgPV.AllowAddNew = False
        qgPV.AllowUserToAddRows = False
        EnableControlsForEditing(False)

        If bChanged Then RefreshData(True, True)

    End Sub

#End Region

End Class
