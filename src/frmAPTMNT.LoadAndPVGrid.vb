' Sets up the payment voucher form when it loads and handles events on its detail grid and batch
' controls. The load handler reads _TnxType ("PV", "TC", "RC", "PO", "CL") to choose which
' controls show, where audit text and warrant numbers come from, and which payment grid gets its
' saved column order and widths back. At the end it sets _FormLoaded. _ReadyToProcessData, set
' during load, gates qgPV_CellEnter together with qgPV.Editable. CellEnter fills defaults into new
' rows, checks fund status on the payment column and turns the save buttons on or off. Batch
' selection is handled differently in browse mode than in add and update mode, and _LoadingValues
' suppresses it while values load.
Imports TELTANORSystem.CodeReflection
Imports TELTANORSystem.GUI.XCtlCheckbox
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.DBI.DisplayDate
Imports TELTANORSystem.GUI
Imports TELTANORSystem.QSSNETAPP.svcAPTMNT.Shared
Imports TELTANORSystem.QSSNETBase.ApplicationConstants
Imports TELTANORSystem.QSSNETBase.CoreRoutines
Imports TELTANORSystem.QSSNETBase.GlobalManagers
Imports TELTANORSystem.QSSNETBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmAPTMNT
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region "Form events"

    ''' <summary>
    ''' booResetColumns starts True and is cleared only when saved widths for qgPV are applied. When
    ''' it is cleared, the SetupColumns call near the end is skipped, so the default layout cannot
    ''' overwrite the restored one.
    ''' </summary>
    Private Sub frmAPTMNT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim booResetColumns As Boolean = True
        SetUpStatusStrips()
        DisplayStatus("")
        Dim strUsersec As String
        ' The prefix shown with the user security string tells whether the default security record
        ' is in use.
        If _APTMNTUserSec.IsDefault Then
            strUsersec = "Default Usersec: "
        Else
            strUsersec = "Usersec: "
        End If

        _SSManager.setUsersecString(strUsersec & EntryPoint.APTMNTUserSec)
        DisplayMode(DATA_FORM_MODE.BROWSE_MODE, "")
        SetupMenus()

        SplitContainer1.BringToFront()

        SetupIcons()

        'disable abilty to edit cells by default (from QSSgrid)
        qgPV.Editable = False

        lblAuditInfo.Visible = True
        TeltanorLabel21.Visible = True

        ' The form opens in browse mode, set just above, so both save buttons start hidden and
        ' disabled and rows cannot be added or deleted.
        qgPV.Columns("colAcctLookup").Visible = False
        tsbSaveandStay.Enabled = False
        tsbSaveandStay.Visible = False
        tsbSaveandReturn.Enabled = False
        tsbSaveandReturn.Visible = False

        tsbChange.Visible = True
        tsbInspect.Enabled = False
        tsbInspect.Visible = True
        qgPV.AllowAddNew = False
        qgPV.AllowUserToAddRows = False
        qgPV.AllowUserToDeleteRows = False
        ' Each menu item copies its toolbar button's Visible or Enabled state, so these lines must
        ' run after the toolbar settings above to keep menu and toolbar in step.
        mnuOptions_FirstRecord.Visible = tsbFirst.Visible
        mnuOptions_PreviousRecord.Visible = tsbPrevious.Visible
        mnuOptions_NextRecord.Visible = tsbNext.Visible
        mnuOptions_LastRecord.Visible = tsbLast.Visible
        mnuOptions_Change.Visible = tsbChange.Visible
        mnuOptions_Inspect.Visible = tsbInspect.Visible
        mnuOptions_SaveAndStay.Enabled = tsbSaveandStay.Enabled
        mnuOptions_SaveAndStay.Visible = tsbSaveandStay.Visible
        mnuOptions_SaveAndReturn.Enabled = tsbSaveandReturn.Enabled
        mnuOptions_SaveAndReturn.Visible = tsbSaveandReturn.Visible
        mnuOptions_Inspect.Enabled = tsbInspect.Enabled

        ' qgPV_CellEnter does nothing until this flag is True and the grid is editable.
        _ReadyToProcessData = True
        lblBatchEnvironment.Visible = Not _BatchData.booEnvironmentSet
        mnuOptions_Change.Enabled = tsbChange.Enabled
        ' If SetUserSecurity returns False, the whole form, every control on it included, is
        ' disabled.
        Me.Enabled = SetUserSecurity()


        ' The mileage box and its label show only for "TC" transactions.
        qtbMileage.Visible = _TnxType = "TC"
        lblMileage.Visible = qtbMileage.Visible

        ' For "PV" the separate-check box mirrors the header's Y/N flag. For every other type, the
        ' separate-check and local-use controls are hidden.
        If _TnxType = "PV" Then
            qcbSeparateCheck.Visible = True
            If HPYesNoToBoolean(_APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdSeparateCheckFlag) Then
                qcbSeparateCheck.CheckState = CheckState.Checked
            Else
                qcbSeparateCheck.CheckState = CheckState.Unchecked
            End If


            Call GetUserSecurityPV()

        Else
            qcbSeparateCheck.Visible = False
            qtbLocalUse.Visible = False
            qlLocalUse.Visible = False
            qcbLocalUse.Visible = False

        End If

        PopulateWarrantNumbers()

        Dim strWarNo As String
        Dim lastColIdx, i As Integer
        Dim currentLoc As Integer

        ' Restores saved display positions. An entry of 0 or less is skipped, and grid columns
        ' beyond the array's length are left alone. For example, {0, 3, 1} on a four-column grid
        ' moves column 1 to position 3 and column 2 to position 1, and leaves columns 0 and 3
        ' unchanged. Widths are applied only when more than one width is saved. Any exception is
        ' swallowed, leaving whatever layout was already in place.
        Try
            'set back to the old column idx;s
            If frmAPTMNTColumnIndicesPV IsNot Nothing Then
                lastColIdx = qgPV.Columns.Count - 1
                For currentLoc = 0 To lastColIdx
                    If frmAPTMNTColumnIndicesPV.Length > currentLoc AndAlso frmAPTMNTColumnIndicesPV(currentLoc) > 0 Then
                        qgPV.Columns(currentLoc).DisplayIndex = frmAPTMNTColumnIndicesPV(currentLoc)
                    End If
                Next
            End If

            If _APTMNTData.frmAPTMNTColumnWidths IsNot Nothing AndAlso _APTMNTData.frmAPTMNTColumnWidths.Length > 1 Then
                booResetColumns = False
                Call SetupColumnsLocSize(Me, qgPV, _APTMNTData.frmAPTMNTColumnWidths, _APTMNTData.frmAPTMNTLocSize, Nothing, Nothing)
            End If

        Catch ex As Exception

        End Try


        ' "RC" takes its audit text and single warrant number from the RC header. The warrant is
        ' added to the combo only if it is not already listed.
        If _TnxType = "RC" Then
            Dim strAudit As String = ""
            With _APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader
                strAudit = FormatAuditInfo(_TnxType, .AuditDate, .AuditTime, .AuditId, .Batch.ToString, .XDdStatus, HPYesNoToBoolean(.Hold))
            End With
            AuditInfo = strAudit


            strWarNo = _APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.WrNo
            If Not qcbWarrantNo.Items.Contains(strWarNo) Then
                qcbWarrantNo.Items.Add(strWarNo)
            End If

        ElseIf _TnxType = "PO" Then
            ' "PO" restores layout on the PO payment grid the same way. booResetColumns is not
            ' changed here, so it still reflects only qgPV.
            Try
                'set back to the old column idx;s
                If frmAPTMNTColumnIndicesPO IsNot Nothing Then
                    lastColIdx = qgPOPaymentDetail.Columns.Count - 1
                    For currentLoc = 0 To lastColIdx
                        If frmAPTMNTColumnIndicesPO.Length > currentLoc AndAlso frmAPTMNTColumnIndicesPO(currentLoc) > 0 Then
                            qgPOPaymentDetail.Columns(currentLoc).DisplayIndex = frmAPTMNTColumnIndicesPO(currentLoc)
                        End If
                    Next
                End If

                If _APTMNTData.frmAPTMNTColumnWidthsPO IsNot Nothing AndAlso _APTMNTData.frmAPTMNTColumnWidthsPO.Length > 1 Then
                    Call SetupColumnsLocSize(Me, qgPOPaymentDetail, _APTMNTData.frmAPTMNTColumnWidthsPO, _APTMNTData.frmAPTMNTLocSize, Nothing, Nothing)
                End If

            Catch ex As Exception

            End Try

            ' With no current payment row (_currPaymentRow below 0), the batch falls back to
            ' "0000" and the warrant to "00000000". A blank batch cell also gives "0000".
            If _currPaymentRow >= 0 Then
                _BatchNumber = qgPOPaymentDetail.GetCellValue(qgPOPaymentDetail.Columns("colPayBatch").Index, _currPaymentRow).ToString
                If BlankStringValue(_BatchNumber) Then
                    _BatchNumber = "0000"
                Else

                End If
            Else
                _BatchNumber = "0000"
            End If

            If _currPaymentRow >= 0 Then
                strWarNo = qgPOPaymentDetail.GetCellValue(qgPOPaymentDetail.Columns("colPayWarrant").Index, _currPaymentRow).ToString
            Else
                strWarNo = "00000000"
            End If


            If Not qcbWarrantNo.Items.Contains(strWarNo) Then
                qcbWarrantNo.Items.Add(strWarNo)
            End If
        ElseIf _TnxType = "CL" Then
            Try
                'set back to the old column idx;s
                If frmAPTMNTColumnIndicesCL IsNot Nothing Then
                    lastColIdx = qgCLPaymentDetail.Columns.Count - 1
                    For currentLoc = 0 To lastColIdx
                        If frmAPTMNTColumnIndicesCL.Length > currentLoc AndAlso frmAPTMNTColumnIndicesCL(currentLoc) > 0 Then
                            qgCLPaymentDetail.Columns(currentLoc).DisplayIndex = frmAPTMNTColumnIndicesCL(currentLoc)
                        End If
                    Next
                End If

                If _APTMNTData.frmAPTMNTColumnWidthsCL IsNot Nothing AndAlso _APTMNTData.frmAPTMNTColumnWidthsCL.Length > 1 Then
                    Call SetupColumnsLocSize(Me, qgCLPaymentDetail, _APTMNTData.frmAPTMNTColumnWidthsCL, _APTMNTData.frmAPTMNTLocSize, Nothing, Nothing)
                End If

            Catch ex As Exception

            End Try

            ' "CL" reads batch and audit data from the record at _currPaymentRow, but reads the
            ' warrant from the CL grid cell at the same row index. That relies on the grid rows
            ' matching the EMPayments order. With no row, audit text is cleared.
            If _currPaymentRow >= 0 Then
                CurrEMPaymentRecord = CurrEMPaymentRecords.EMPayments(_currPaymentRow)

                With CurrEMPaymentRecord.Value
                    ' Whatever the formatting returns, the blank check below still falls back to
                    ' "0000".
                    _BatchNumber = GetFixedLengthString(.Batch.ToString, 4, "0"c, False)

                    If BlankStringValue(_BatchNumber) Then _BatchNumber = "0000"
                End With
                Dim strAudit As String = ""
                With CurrEMPaymentRecord.Value
                    strAudit = FormatAuditInfo(_TnxType, .AuditDate, .AuditTime, .AuditId, .Batch.ToString, .XDdStatus, HPYesNoToBoolean(.Hold))
                End With

                AuditInfo = strAudit

                strWarNo = qgCLPaymentDetail.GetCellValue(qgCLPaymentDetail.Columns("colCLWar").Index, _currPaymentRow).ToString

            Else
                _BatchNumber = "0000"
                AuditInfo = ""
                strWarNo = "00000000"
            End If


            If Not qcbWarrantNo.Items.Contains(strWarNo) Then
                qcbWarrantNo.Items.Add(strWarNo)
            End If
        Else
            ' Every other type ("PV", "TC") takes audit text from the main header, using the
            ' header's own type field rather than _TnxType. Each detail row's warrant number is
            ' added once, and duplicates are skipped by the Contains check.
            Dim strAudit As String = ""
            With _APTMNTData._APTMNTHeaderData.APTMNTHeader
                strAudit = FormatAuditInfo(.AphdType, .AphdAuditDate, .AphdAuditTime, .AphdAuditId, .AphdBatch.ToString, .AphdXDdStatus, HPYesNoToBoolean(.AphdHoldFlag))
            End With
            AuditInfo = strAudit

            For i = 0 To _APTMNTData._APTMNTDetailData.Length - 1
                strWarNo = _APTMNTData._APTMNTDetailData(i).APTMNTDetail.ApdtWrNo
                If Not qcbWarrantNo.Items.Contains(strWarNo) Then
                    qcbWarrantNo.Items.Add(strWarNo)
                End If
            Next
        End If

        ' The first warrant is selected when any exist, and the label mirrors the combo's text.
        ' With an empty list the label gets whatever text the combo holds.
        If qcbWarrantNo.Items.Count > 0 Then
            qcbWarrantNo.SelectedIndex = 0
        End If

        qlWarrantNo.Text = qcbWarrantNo.Text

        SetEnabled(-1)

        SetupForm()

        ' Default column setup runs only when no saved qgPV widths were applied above.
        If booResetColumns Then
            SetupColumns()
        End If

        ' The two flags are True only for "PO" and "CL" respectively. Any other type passes False
        ' for both.
        SetColumnsVisible(_TnxType = "PO", _TnxType = "CL")

        MakeColumnsNonSortable()

        ' Widens the account number column until its header fits, never narrowing it. It uses the
        ' measured header width plus 10. For example, a header measuring 80 makes a 70-wide column
        ' 90, and a 100-wide column stays 100. Failures leave the width as it was.
        Try
            With qgPV
                If .Columns IsNot Nothing AndAlso
                    .Columns("colAcctNumber") IsNot Nothing Then
                    Dim currColIndex = .Columns("colAcctNumber").Index
                    Dim currFont = .Columns(currColIndex).InheritedStyle.Font
                    Dim currAcctHdrW = GetGridColumnHeaderTextWidth(qgPV, "", currColIndex, currFont, 0, "X"c)
                    If .Columns(currColIndex).Width < (currAcctHdrW + 10) Then
                        .Columns(currColIndex).Width = currAcctHdrW + 10
                    End If
                End If
            End With
        Catch ex As Exception

        End Try

        Call WindowMenu_Add(Me, FormCaption, False)

        SetupGridColumnHeaderAlignments(qgCLPaymentDetail, -1)
        SetupGridColumnHeaderAlignments(qgPOPaymentDetail, -1)
        ' Only qgPV passes a specific column, the account number column. The two payment grids
        ' pass -1.
        SetupGridColumnHeaderAlignments(qgPV, qgPV.Columns("colAcctNumber").Index)

        Try

            ' Failure to attach the key-up handlers is ignored, and loading continues.
            Call AddHandlersForTELTANORTextBoxKeyup(Me)

        Catch ex As Exception

        End Try

        ' _FormLoaded is set last, after every other setup step has run.
        Me.Text = _FormCaption
        _FormLoaded = True
    End Sub

#End Region

#Region "Event procedures"

    ''' <summary>
    ''' The binding source position follows the entered row before Current is read, so Current is
    ''' that row's DataRowView. If it is not one, nothing else runs.
    ''' </summary>
    Private Sub qgPV_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles qgPV.CellEnter
        _PVDetailBindingSource.Position = e.RowIndex

        Dim currentRow = TryCast(_PVDetailBindingSource.Current, DataRowView)
        If currentRow Is Nothing Then Exit Sub

        Dim strFndError As String = ""

        If _ReadyToProcessData And qgPV.Editable Then
            ' A new row gets zero payments, the "L" lookup marker and the vendor's 1099 and
            ' use-tax defaults, then is committed with EndEdit. The return skips the fund checks
            ' below.
            If currentRow.IsNew Then
                currentRow.Item("colPayment") = 0
                currentRow.Item("colNetPayment") = 0
                currentRow.Item("colBdgBal") = DBNull.Value
                currentRow.Item("colAcctLookup") = "L"
                currentRow.Item("colDiscount") = False
                currentRow.Item("colDescription") = ""
                currentRow.Item("colAcctNumber") = ""

                Dim strAcct As String = ""

                ' With no account preset, the account is all spaces, as many as the district's
                ' account class length, before formatting.
                Dim intAcctNoLen As Integer = objDistrict.AcctclassLen
                strAcct = New String(" "c, intAcctNoLen)

                If qacAccount.CurrGLDSYSDistrict.AcctPreset IsNot Nothing Then
                    strAcct = qacAccount.CurrGLDSYSDistrict.AcctPreset
                End If

                currentRow.Item("colAcctNumber") = qacAccount.FormatAcct(strAcct)

                If UcVendorDisplay1.CurrVendorRecord.Value.Ve1099Flag <> "Y" Then
                    currentRow.Item("col1099") = "N"
                Else
                    currentRow.Item("col1099") = "Y"
                End If

                Select Case UcVendorDisplay1.CurrVendorRecord.Value.UtDftFlag
                    Case "N"
                        currentRow.Item("colUseTax") = "N"
                    Case "Y"
                        ' The default rate text is split into two leading and three trailing
                        ' characters around a decimal point. For example, "07250" becomes
                        ' "07.250", and the cell reads "Y - 7.250". A flag other than N, Y, 1 or 2
                        ' leaves the use-tax cell unset.
                        currentRow.Item("colUseTax") = "Y" & " - " & CDec(Microsoft.VisualBasic.Left(gDefaultTaxRate, 2) & "." & Microsoft.VisualBasic.Right(gDefaultTaxRate, 3))
                    Case "1"
                        currentRow.Item("colUseTax") = "1" & " - " & Format(_UseTax1, "0.000")
                    Case "2"
                        currentRow.Item("colUseTax") = "2" & " - " & Format(_UseTax2, "0.000")
                End Select

                currentRow.EndEdit()
                Exit Sub
            End If

            ' _FundErrorMsg keeps its text through the first entry after _FirstMsg was set. After
            ' that, each entry starts with an empty message.
            If Not _FirstMsg Then
                _FundErrorMsg = ""
            End If
            _FirstMsg = False

            ' Both save buttons are re-enabled on every entry, subject only to the application
            ' being writable. The red-cell scan below may turn them off again.
            tsbSaveandReturn.Enabled = SystemSecurityManager.IsApplicationWritable()
            tsbSaveandStay.Enabled = SystemSecurityManager.IsApplicationWritable()
            ' Fund status is checked only on the payment column, when _ActBalFlag is "P" and the
            ' budget check flag, trimmed, is "S" or "H".
            If e.ColumnIndex = qgPV.Columns("colPayment").Index Then
                If _ActBalFlag = "P" Then
                    If _BudCheckFlag.Trim = "S" OrElse _BudCheckFlag.Trim = "H" Then
                        Try
                            ' Any failure reading these cells, such as a missing or null cell
                            ' value, jumps to the Catch block, which still runs the red-cell scan.
                            Select Case qgPV.Rows(qgPV.GetCurrentRow).Cells(qgPV.Columns("colFundStatus").Index).Value.ToString
                                Case "OK"
                                    _FundErrorMsg = "Your remaining balance is " & qgPV.Rows(qgPV.GetCurrentRow).Cells(qgPV.Columns("colRemainBal").Index).Value.ToString
                                Case "BW"
                                    strFndError = qgPV.Rows(qgPV.GetCurrentRow).Cells(qgPV.Columns("colOverdrawnAmt").Index).Value.ToString
                                    ' An overdrawn amount such as "0.40" is not zero and gives the
                                    ' warning. Text that is not numeric always falls through to the
                                    ' warning.
                                    If IsNumeric(strFndError) AndAlso CDbl(strFndError) = 0 Then

                                    Else
                                        qgPV.Rows(qgPV.GetCurrentRow).Cells(qgPV.Columns("colPayment").Index).Style.BackColor = Color.Yellow
                                        _FundErrorMsg = "Warning: insufficient funds, you are overdrawn by " & qgPV.Rows(qgPV.GetCurrentRow).Cells(qgPV.Columns("colOverdrawnAmt").Index).Value.ToString & ", your remaining balance is " & qgPV.Rows(qgPV.GetCurrentRow).Cells(qgPV.Columns("colRemainBal").Index).Value.ToString
                                    End If

                                ' "BE" and "SE" test the payment amount, not the overdrawn amount,
                                ' and do nothing when it is zero. In override mode the cell turns
                                ' pink rather than red, so the scan below leaves save enabled.
                                Case "BE", "SE"
                                    strFndError = qgPV.Rows(qgPV.GetCurrentRow).Cells(qgPV.Columns("colPayment").Index).Value.ToString
                                    If IsNumeric(strFndError) AndAlso CDbl(strFndError) = 0 Then

                                    Else
                                        If _OverrideMode Then
                                            qgPV.Rows(qgPV.GetCurrentRow).Cells(qgPV.Columns("colOverdrawnAmt").Index).Style.BackColor = Color.Pink
                                        Else
                                            qgPV.Rows(qgPV.GetCurrentRow).Cells(qgPV.Columns("colOverdrawnAmt").Index).Style.BackColor = Color.Red
                                        End If
                                        _FundErrorMsg = "Error: insufficient funds, you are overdrawn by " & qgPV.Rows(qgPV.GetCurrentRow).Cells(qgPV.Columns("colOverdrawnAmt").Index).Value.ToString & ", your remaining balance is " & qgPV.Rows(qgPV.GetCurrentRow).Cells(qgPV.Columns("colRemainBal").Index).Value.ToString
                                    End If

                                ' "LE" and "NA" always mark the row red, and that blocks save.
                                Case "LE"
                                    _FundErrorMsg = "Lockout found for account class - cannot post"
                                    qgPV.Rows(qgPV.GetCurrentRow).Cells(qgPV.Columns("colOverdrawnAmt").Index).Style.BackColor = Color.Red
                                Case "NA"
                                    _FundErrorMsg = "Budget blocking not installed/active for this district " & UserDiNo() & ", and year " & _CurrFY2
                                    qgPV.Rows(qgPV.GetCurrentRow).Cells(qgPV.Columns("colOverdrawnAmt").Index).Style.BackColor = Color.Red
                                Case Else
                                    'Do nothing!!
                            End Select


                            ' Save stays disabled while any row's overdrawn cell is red. Save was
                            ' re-enabled above on every cell entry, so this scan has to run after
                            ' each fund check.
                            For r = 0 To qgPV.RowCount - 1
                                If qgPV.Rows(r).Cells(qgPV.Columns("colOverdrawnAmt").Index).Style.BackColor = Color.Red Then
                                    tsbSaveandReturn.Enabled = False
                                    tsbSaveandStay.Enabled = False
                                    Exit For
                                End If
                            Next

                        Catch

                            ' Same scan as in the Try block, so a row already marked red still
                            ' blocks save when the status lookup fails.
                            For r = 0 To qgPV.RowCount - 1
                                If qgPV.Rows(r).Cells(qgPV.Columns("colOverdrawnAmt").Index).Style.BackColor = Color.Red Then
                                    tsbSaveandReturn.Enabled = False
                                    tsbSaveandStay.Enabled = False
                                    Exit For
                                End If
                            Next
                        End Try

                        ' The message is shown even when empty, which clears any earlier fund
                        ' message.
                        _SSManager.setStatusMessage(_FundErrorMsg)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Cancels the data error, so a bad cell value from the grid leads to no further error handling
    ''' here.
    ''' </summary>
    Private Sub qgPV_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles qgPV.DataError
        e.Cancel = True
    End Sub
    ''' <summary>
    ''' The status line is cleared unless _KeepMsg is set. While values load, selection changes are
    ''' ignored.
    ''' </summary>
    Private Sub qcbBatchNumber_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qcbBatchNumber.SelectedIndexChanged
        If Not _KeepMsg Then
            DisplayStatus("")
        End If

        If _LoadingValues Then
            Exit Sub
        End If

        ' In add mode, a batch choice only marks the form dirty and refreshes the enabled state.
        ' So does choosing the batch to move to in update mode (SetEnabled reads that choice).
        If Mode = DATA_FORM_MODE.ADD_MODE OrElse Mode = DATA_FORM_MODE.dfUpdate Then
            SetDirtyFlag()
            SetEnabled(-1)
            Exit Sub
        End If

        ' In browse mode a selection is forced back to the item matching the first four characters
        ' of the batch text box. The text is padded with spaces so short text does not break
        ' Substring. For example, "12" searches for "12  ". With no match, the first item is
        ' selected. Setting SelectedIndex raises this event again, and the second pass finds the
        ' same index.
        Dim idx As Integer = qcbBatchNumber.FindString((qtbBatchNumber.Text & "    ").Substring(0, 4))
        If idx = -1 Then
            If qcbBatchNumber.Items.Count > 0 Then
                qcbBatchNumber.SelectedIndex = 0
            End If
        Else
            qcbBatchNumber.SelectedIndex = idx
        End If
    End Sub
    ''' <summary>
    ''' Marks the form ready, reloads the open batches, then refills the batch list from them, in
    ''' that order.
    ''' </summary>
    Private Sub qcbBatchRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qcbBatchRefresh.Click
        If Not _KeepMsg Then
            DisplayStatus("")
        End If

        _ReadyToProcessData = True
        GetAllOpenBatches()
        LoadOpenBatches()
    End Sub
    ''' <summary>
    ''' The tooltip always shows the batch box's full current text.
    ''' </summary>
    Private Sub qtbBatchNumber_TextChanged(sender As Object, e As EventArgs) Handles qtbBatchNumber.TextChanged
        ToolTip1.SetToolTip(qtbBatchNumber, qtbBatchNumber.Text)
    End Sub

    ''' <summary>
    ''' intRowIndex is Static, so it keeps the last row that loaded PO payments between calls, per
    ''' form instance. Entering the same row again does not reload them.
    ''' </summary>
    Private Sub qgPV_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles qgPV.RowEnter
        Static intRowIndex As Integer = -1


        If _TnxType = "PO" Then
            ' Only "PO" rows with a non-blank account do anything. The row's account is copied
            ' into qacAccount, and payments load only when its clip text is also non-blank.
            If Not BlankStringValue(Convert.ToString(qgPV.GetCellValue(qgPV.Columns("colAcctNumber").Index, e.RowIndex))) Then
                qacAccount.Text = Convert.ToString(qgPV.GetCellValue(qgPV.Columns("colAcctNumber").Index, e.RowIndex))
                If Not BlankStringValue(qacAccount.ClipText) Then
                    If intRowIndex <> e.RowIndex Then
                        ' The flag is True only while ShowPOPayments runs from here and is reset
                        ' to False right after.
                        _ShowPOPaymentsCalledFromRowEnter = True
                        ShowPOPayments(e.RowIndex)
                        _ShowPOPaymentsCalledFromRowEnter = False
                    End If
                    intRowIndex = e.RowIndex
                End If
            End If
        End If
    End Sub

#End Region


End Class
