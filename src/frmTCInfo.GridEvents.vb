' Handles the cell events of the transaction detail grid. It opens an external account lookup from
' the lookup column, fills defaults into new rows and shows fund-status messages when a cell is
' entered. It also validates account classes, recomputes the budget-left column, updates totals
' and the dirty flag, and resolves pseudo codes typed into the account-class editing control.
' Balances returned by ValidateAccountClass are cached in _ValidAcctBals, keyed by the unformatted
' class, and both validation branches read that cache, so a payment edit only shows budget left
' for a class validated earlier. CellEnter clears booAcctError and CellValidated sets it on
' failure, which decides whether the status line is cleared.
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures

Partial Public Class frmTCInfo
    Inherits System.Windows.Forms.Form


#Region " ACCOUNT CLASS COMBO BOX GRID EVENTS"

    ''' <summary>
    ''' Acts only on the lookup column. Outside NONE_MODE a valid vendor must be chosen first. The
    ''' handler configures GLLookupWrapper, starts it, and opens it seeded with the current row's
    ''' account number. It then starts BackgroundWorker2, which takes the lookup result back into
    ''' the binding.
    ''' </summary>
    Private Sub qgTC_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgTC.CellContentClick
        If e.ColumnIndex >= 0 AndAlso e.ColumnIndex = C_COL_ACCTLOOKUP Then
            If Not UcVendorDisplay1.IsVendorValid AndAlso Mode <> DATA_FORM_MODE.NONE_MODE Then
                DisplayStatus("Please select a valid vendor first")
                Return
            End If
            ' The wait cursor goes on both the form and the grid, and every early exit below puts
            ' both back to default.
            Me.Cursor = Cursors.WaitCursor
            qgTC.Cursor = Cursors.WaitCursor
            _SSManager.MessagePanel.Visible = True
            DisplayStatus("Loading account lookup")
            ' DoEvents lets the message panel and the status text paint before the lookup setup,
            ' which can take a while.
            Application.DoEvents()
            Dim rtn As Integer
            Try
                GLLookupWrapper.DontReturnAcct = False
                GLLookupWrapper.SessionID = TELTANORClass.SessionID
                ' Values are zero-padded to two digits, so district 5 and year 9 give "05" and
                ' "09" and DATAName becomes AccountEntryList0509. CInt throws on non-numeric
                ' values, and the Catch below handles that.
                GLLookupWrapper.UserDI = String.Format("{0:00}", CInt(objDistrict.No))
                GLLookupWrapper.UserYR = String.Format("{0:00}", CInt(TELTANORClass.UserYear))
                GLLookupWrapper.UserSite = TELTANORClass.UserSite
                GLLookupWrapper.DATAName = "AccountEntryList" & String.Format("{0:00}", CInt(objDistrict.No)) & String.Format("{0:00}", CInt(TELTANORClass.UserYear))
            Catch ex As Exception
                ' A setup failure restores both cursors and leaves the message panel visible with
                ' the error text.
                DisplayStatus("An error occurred using Account Lookup: " + ex.Message)
                Me.Cursor = Cursors.Default
                qgTC.Cursor = Cursors.Default

                Exit Sub
            End Try

            Try
                ' An exception from InitLookup is mapped to UserCancel, so it is reported exactly
                ' like a user cancelling.
                rtn = GLLookupWrapper.InitLookup
            Catch ex As Exception
                rtn = TELTANOR_RETURN_CODES.UserCancel

            End Try


            If rtn = TELTANOR_RETURN_CODES.UserCancel Then
                DisplayStatus("Account Lookup cancelled")
                Me.Cursor = Cursors.Default
                qgTC.Cursor = Cursors.Default

                Exit Sub
            End If


            ' Any other nonzero return code is treated as the lookup window already being open
            ' elsewhere.
            If rtn <> 0 Then
                MsgBox("QSSGLAccountLookup is currently in use - Please close current QSSGLAccountLookup screen")
                Me.Cursor = Cursors.Default
                qgTC.Cursor = Cursors.Default

                Exit Sub
            End If

            _SSManager.clearStatusMessage()

            ' A DBNull account cell opens the lookup with Nothing; otherwise the cell text becomes
            ' the starting value.
            If qgTC.GetCellValue(C_COL_ACCTNUMBER, qgTC.GetCurrentRow()) Is DBNull.Value Then
                GLLookupWrapper.ShowLookUp(Nothing)
            Else
                GLLookupWrapper.ShowLookUp(CStr(qgTC.GetCellValue(C_COL_ACCTNUMBER, qgTC.GetCurrentRow())))
            End If
            ' The stop button is shown so the user can end the lookup while the background worker
            ' waits for its result.
            tsbStopAccountLookup.Visible = True

            ' Populate databinding object with value from the lookup. Begin section.
            If BackgroundWorker2.IsBusy <> True Then
                ' Start the asynchronous operation.
                BackgroundWorker2.RunWorkerAsync()
            End If
            ' End section.

        End If
    End Sub

    ''' <summary>
    ''' Moves the binding source to the entered row, then branches. A new row gets default values.
    ''' An existing row shows fund-status messages and colours cells, but only when entering the
    ''' payment column with _ActBalFlag "P" and budget check "S" or "H". Any exception is discarded
    ''' without a message.
    ''' </summary>
    Private Sub qgTC_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgTC.CellEnter
        ' Reset on every cell entry, so a failed validation on an earlier cell does not keep its
        ' status text past the next CellValidated.
        booAcctError = False
        If _ReadyToProcessData And qgTC.Editable Then

            Try
                ' Keeping Position in step with the grid row makes Current below refer to the row
                ' just entered.
                _PVDetailBindingSource.Position = e.RowIndex

                Dim rowv As System.Data.DataRowView = TryCast(_PVDetailBindingSource.Current, System.Data.DataRowView)
                If rowv Is Nothing Then
                    ' In TELTANOR.Net 4.0 NOTICED that nulls were entered
                    ' into database if USER OPENS TC MAINTENANCE IN UPDATE MODE BUT CLICKS
                    ' AWAY FROM VENDOR COMBO BOX WITHOUT LOADING A VENDOR. 
                    ' UPDATE NO LONGER SHOWS GRID

                    Exit Sub
                End If
                ' These defaults go into the row view, and the EndEdit at the end of this branch
                ' commits them.
                If rowv.IsNew Then
                    tsbDeleteRow.Enabled = _ApplicationWritable
                    rowv.Item("colPayment") = 0
                    rowv.Item("colNetPayment") = 0
                    rowv.Item("colBdgBal") = DBNull.Value
                    rowv.Item("colDescription") = ""
                    rowv.Item("colAcctNumber") = ""
                    Dim defaultAcct As String = ""

                    Dim AcctclassLen As Integer

                    AcctclassLen = objDistrict.AcctclassLen
                    ' The default account is blanks of the account-class length, unless the
                    ' district has an AcctPreset. Either way it is passed through FormatAcct.
                    defaultAcct = New String(" "c, AcctclassLen)

                    If Not qacAccount.CurrGLDSYSDistrict.AcctPreset Is Nothing Then
                        defaultAcct = qacAccount.CurrGLDSYSDistrict.AcctPreset
                    End If

                    rowv.Item("colAcctNumber") = qacAccount.FormatAcct(defaultAcct)
                    Dim useTaxFlag As String

                    ' The 1099 column is filled only for vendors flagged "Y". It uses the preset
                    ' when that is non-blank, otherwise the flag itself, "Y".
                    If CurrVendorRecord IsNot Nothing AndAlso CurrVendorRecord.Value.Ve1099Flag = "Y" Then
                        If Not CoreRoutines.BlankStringValue(Trim(CurrVendorRecord.Value.Ve1099Preset)) Then
                            rowv.Item("col1099") = CurrVendorRecord.Value.Ve1099Preset
                        Else
                            rowv.Item("col1099") = CurrVendorRecord.Value.Ve1099Flag
                        End If
                    End If

                    ' With no vendor record the flag is empty, so none of the branches below match
                    ' and colUseTax stays unset.
                    useTaxFlag = If(CurrVendorRecord IsNot Nothing, CurrVendorRecord.Value.UtDftFlag, "")
                    If (useTaxFlag = "N") Then
                        rowv.Item("colUseTax") = "N"

                    ElseIf useTaxFlag = "Y" Then
                        ' The rate is built from the first two characters of gDefaultTaxRate, a
                        ' decimal point, then the last three. For example "07250" becomes
                        ' "07.250", and CDec keeps its scale, so the cell reads "Y - 7.250".
                        rowv.Item("colUseTax") = "Y" & " - " & CDec(Strings.Left(gDefaultTaxRate, 2) & "." & Strings.Right(gDefaultTaxRate, 3))

                    ElseIf useTaxFlag = "1" Then
                        ' Options 1 and 2 show the stored _UseTax1 or _UseTax2 rate, formatted
                        ' with STR_00, after the flag.
                        rowv.Item("colUseTax") = "1" & " - " & Format(_UseTax1, STR_00)

                    ElseIf useTaxFlag = "2" Then
                        rowv.Item("colUseTax") = "2" & " - " & Format(_UseTax2, STR_00)

                    End If
                    rowv.EndEdit()
                Else
                    ' Delete is allowed only for rows added since the table last accepted changes,
                    ' and only when the application is writable.
                    tsbDeleteRow.Enabled = (rowv.Row.RowState = DataRowState.Added) And _ApplicationWritable
                    ' A true booFirstMsg keeps the previous strFundErrorMsg for this one entry.
                    ' The flag is then cleared, so later entries start from an empty message.
                    If booFirstMsg = False Then
                        strFundErrorMsg = ""
                    End If
                    booFirstMsg = False
                    If e.ColumnIndex = C_COL_PAYMENT Then
                        If _ActBalFlag = "P" Then
                            If _BudCheckFlag.Trim = "S" OrElse _BudCheckFlag.Trim = "H" Then
                                Try
                                    If qgTC.Rows(qgTC.GetCurrentRow()).Cells(C_COL_FUNDSTATUS).Value IsNot DBNull.Value Then
                                        ' The status code comes from the grid row. An empty code
                                        ' adds no message, and "OK" only reports the remaining
                                        ' balance.
                                        Select Case qgTC.Rows(qgTC.GetCurrentRow()).Cells(C_COL_FUNDSTATUS).Value
                                            Case ""

                                            Case "OK"
                                                strFundErrorMsg = "Your remaining balance is " & qgTC.Rows(qgTC.GetCurrentRow()).Cells(C_COL_REMAINBAL).Value

                                            Case "BW"
                                                ' For BW, the payment cell turns yellow and the
                                                ' warning is built only when the overdrawn amount is
                                                ' nonzero. Yellow does not block saving.
                                                If qgTC.Rows(qgTC.GetCurrentRow()).Cells(C_COL_OVERDRAWNAMT).Value <> 0 Then
                                                    qgTC.Rows(qgTC.GetCurrentRow()).Cells(C_COL_PAYMENT).Style.BackColor = Color.Yellow
                                                    strFundErrorMsg = "Warning: insufficient funds, you are overdrawn by " & qgTC.Rows(qgTC.GetCurrentRow()).Cells(C_COL_OVERDRAWNAMT).Value & ", your remaining balance is " & qgTC.Rows(qgTC.GetCurrentRow()).Cells(C_COL_REMAINBAL).Value
                                                End If
                                            ' For BE or SE with a nonzero payment, the overdrawn
                                            ' cell turns pink in override mode and red otherwise.
                                            ' Only red disables saving in the scan below, so
                                            ' override mode still lets the user save.
                                            Case Is = "BE", "SE"
                                                If qgTC.Rows(qgTC.GetCurrentRow()).Cells(C_COL_PAYMENT).Value <> 0 Then
                                                    If _IsOverrideMode Then
                                                        qgTC.Rows(qgTC.GetCurrentRow()).Cells(C_COL_OVERDRAWNAMT).Style.BackColor = Color.Pink
                                                    Else
                                                        qgTC.Rows(qgTC.GetCurrentRow()).Cells(C_COL_OVERDRAWNAMT).Style.BackColor = Color.Red
                                                    End If
                                                    strFundErrorMsg = "Error: insufficient funds, you are overdrawn by " & qgTC.Rows(qgTC.GetCurrentRow()).Cells(C_COL_OVERDRAWNAMT).Value & ", your remaining balance is " & qgTC.Rows(qgTC.GetCurrentRow()).Cells(C_COL_REMAINBAL).Value

                                                End If

                                            ' LE and NA always colour the overdrawn cell red, so
                                            ' the scan below disables both save buttons.
                                            Case "LE"
                                                strFundErrorMsg = "Lockout found for account class - cannot post"
                                                qgTC.Rows(qgTC.GetCurrentRow()).Cells(C_COL_OVERDRAWNAMT).Style.BackColor = Color.Red

                                            Case "NA"
                                                strFundErrorMsg = "Budget blocking not installed/active for this district " & TELTANORClass.UserDiNo & ", and year " & TELTANORClass.UserYear
                                                qgTC.Rows(qgTC.GetCurrentRow()).Cells(C_COL_OVERDRAWNAMT).Style.BackColor = Color.Red

                                        End Select


                                    End If
                                    ' Saving is blocked when any row's payment cell (column 2) or
                                    ' overdrawn cell (column 9) is red. Nothing in this handler turns
                                    ' the save buttons back on.
                                    For i As Integer = 0 To qgTC.RowCount - 1
                                        If qgTC.Rows(i).Cells(C_COL_PAYMENT).Style.BackColor = Color.Red OrElse qgTC.Rows(i).Cells(C_COL_OVERDRAWNAMT).Style.BackColor = Color.Red Then
                                            tsbSaveandReturn.Enabled = False
                                            tsbSaveandStay.Enabled = False
                                            Exit For
                                        End If
                                    Next
                                Catch
                                    ' The same scan runs when reading the status throws, so a red
                                    ' cell coloured earlier still disables saving.
                                    For i As Integer = 0 To qgTC.RowCount - 1
                                        If qgTC.Rows(i).Cells(C_COL_PAYMENT).Style.BackColor = Color.Red OrElse qgTC.Rows(i).Cells(C_COL_OVERDRAWNAMT).Style.BackColor = Color.Red Then
                                            tsbSaveandReturn.Enabled = False
                                            tsbSaveandStay.Enabled = False
                                            Exit For
                                        End If
                                    Next
                                End Try
                                ' The status shows either the message built above or one carried
                                ' over from the previous entry by booFirstMsg.
                                If strFundErrorMsg <> "" Then
                                    DisplayStatus(strFundErrorMsg)

                                End If
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs after a cell loses focus, and does nothing before the form loads, while it closes, or
    ''' while the mouse is down on the grid. The account-class column is checked for blanks and
    ''' invalid characters, then validated from the cache or through ValidateAccountClass; the
    ''' balance is stored and budget left is written as balance minus net payment. The payment
    ''' column copies payment into net payment and recomputes budget left from the cache.
    ''' </summary>
    Private Sub qgTC_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgTC.CellValidated
        Dim dblCurBal As Double
        Application.DoEvents()
        If Not _FormLoaded OrElse _FormIsClosing OrElse _isGridMouseDown Then
            Exit Sub
        End If

        ' Fixed column positions used only inside this handler; budget-left text is always written
        ' to position 8.
        Const ACCTCLASS As Integer = 1
        Const PAYMENT As Integer = 2
        Const BUDGETLEFT As Integer = 8

        Dim strMethod As String = "frmTCInfo.qgTC_CellValidated[" & e.ColumnIndex.ToString & ", " & e.RowIndex.ToString & "]"

        Try
            ' Error text is cleared first. The new-row placeholder leaves at once, and any
            ' exception in this block is ignored so validation continues.
            qgTC.Rows(e.RowIndex).ErrorText = ""  ' erase any error text that might be setup in order to stop row change.
            ' find valid account class for row
            If qgTC.Rows(e.RowIndex).IsNewRow Then
                Exit Sub
            End If

        Catch FMTEX As Exception
        End Try

        ' The wait cursor doubles as a re-entrancy guard. DoEvents at the top of this handler can
        ' run another CellValidated while a validation is still in progress; a nested account
        ' class validation leaves here, before the Finally block below can reset the cursor.
        If e.ColumnIndex = ACCTCLASS AndAlso Cursor = Cursors.WaitCursor Then
            Exit Sub
        End If

        Try

            Select Case e.ColumnIndex
                Case ACCTCLASS
                    ' In pseudo mode the cell holds a pseudo code, not an account class.
                    ' HandlePseudoModeChanged resolves it, so nothing is validated here. The
                    ' Finally block still runs and resets the cursor.
                    If CType(qgTC.Rows(e.RowIndex).Cells(ACCTCLASS), TELTANORAccountClassCell).IsPseudoMode Then
                        Exit Sub
                    End If

                    Cursor = Cursors.WaitCursor

                    Dim strError As String = ""
                    Dim accClass As String
                    accClass = GetUnformattedAcctClass(e.RowIndex)

                    ' An empty class jumps to L3 with no lookup and no budget-left change, and
                    ' booAcctError keeps the value CellEnter gave it.
                    If accClass = "" Then
                        GoTo L3
                    End If
                    booAcctError = False

                    Dim rowIndex As Integer = e.RowIndex  ' get current row

                    Try
                        ' A "?" or a space means the class has unfilled positions. Setting
                        ' booAcctError keeps this message visible, because L3 and Finally then
                        ' skip clearing the status.
                        If accClass.Contains("?") Or accClass.Contains(" ") Then
                            strError = "Invalid account class in line " & (rowIndex + 1).ToString
                            DisplayStatus(strError)
                            booAcctError = True

                            GoTo L3
                        End If

                    Catch ex As Exception

                    End Try

                    Try
                        If _ReadyToProcessData And qgTC.Enabled And qgTC.Editable Then

                            ' A cache hit makes no server call and reuses the balance stored by an
                            ' earlier validation.
                            If _ValidAcctBals.ContainsKey(accClass) Then
                                ' here to avoid continually validating the same account class.
                                Dim LineBudgetVal As Double = _ValidAcctBals(accClass)

                                'update colNetPayment - only on Line Account change, not Payment change
                                Dim AllowNet As String = ""
                                Dim OrigNet As String = ""
                                If Not qgTC.Rows(rowIndex).Cells(PAYMENT).Value Is DBNull.Value Then
                                    AllowNet = qgTC.Rows(rowIndex).Cells(PAYMENT).Value.ToString
                                End If
                                If Not qgTC.Rows(rowIndex).Cells(C_COL_NETPAYMENT).Value Is DBNull.Value Then
                                    OrigNet = qgTC.Rows(rowIndex).Cells(C_COL_NETPAYMENT).Value.ToString
                                End If

                                ' Net payment is overwritten only when its text differs from the
                                ' payment and the payment is numeric. For example, payment "250"
                                ' and net "100" make net 250.
                                If OrigNet <> AllowNet Then
                                    If IsNumeric(AllowNet) Then
                                        qgTC.Rows(rowIndex).Cells(C_COL_NETPAYMENT).Value = qgTC.Rows(rowIndex).Cells(PAYMENT).Value
                                        OrigNet = AllowNet
                                    End If
                                End If

                                ' Budget left is computed from the net value after the copy
                                ' above. A row whose payment just changed from 100 to 250
                                ' therefore shows its balance minus 250 here.
                                Dim dblOrigNet As Double
                                ' If both cells were DBNull, OrigNet stays empty, parsing fails,
                                ' and budget left is blanked rather than showing the full balance.
                                If Double.TryParse(OrigNet, dblOrigNet) Then
                                    Dim BudAvail1 As Double = LineBudgetVal - dblOrigNet
                                    ' The "#,###.00" format turns 1234.5 into "$1,234.50", 0.5
                                    ' into "$.50" and -20 into "$-20.00".
                                    qgTC.SetCellValue(BUDGETLEFT, e.RowIndex, "$" & String.Format("{0:#,###.00}", BudAvail1))
                                Else
                                    qgTC.SetCellValue(BUDGETLEFT, e.RowIndex, "")
                                End If


                                DisplayStatus("")


                                GoTo L3  ' skip revalidation
                            End If

                            ' here for 1st time viewing of account class.
                            DisplayStatus("validating account ...")
                            ' Marquee progress is shown during server validation. The Finally
                            ' block switches it back to continuous and hides it.
                            _SSManager.setProgress(0)
                            _SSManager.ProgressbarPanel.Style = ProgressBarStyle.Marquee
                            _SSManager.ProgressbarPanel.Visible = True

                            ' Validate with balance
                            Dim info As AccountClassValidator.AccountClassFullValidationInfo = Nothing
                            ' ValidateAccountClass returns the current balance through dblCurBal
                            ' and the failure text through strError. On failure budget left is
                            ' blanked and the class is not cached.
                            If Not ValidateAccountClass(TELTANORClass.UserDiNo, TELTANORClass.UserYear, "TC", accClass, strError, True, dblCurBal, rowIndex.ToString, info, strMethod) Then
                                DisplayStatus(strError)
                                booAcctError = True
                                qgTC.SetCellValue(BUDGETLEFT, e.RowIndex, "")
                                GoTo L3
                            End If

                            ' A class that is validated again has its cached balance overwritten
                            ' with the fresh value.
                            If _ValidAcctBals.ContainsKey(accClass) Then
                                _ValidAcctBals(accClass) = dblCurBal
                            Else
                                _ValidAcctBals.Add(accClass, dblCurBal)
                            End If

                            PopulateAccountClassCombo(qacAccount, accClass, False)

                            Dim netPayment As Double
                            ' A net payment that is DBNull or non-numeric counts as 0, so budget
                            ' left shows the whole balance.
                            If Not qgTC.GetCellValue(C_COL_NETPAYMENT, e.RowIndex) Is DBNull.Value AndAlso IsNumeric(qgTC.GetCellValue(C_COL_NETPAYMENT, e.RowIndex).ToString) Then
                                netPayment = CDbl(qgTC.GetCellValue(C_COL_NETPAYMENT, e.RowIndex))
                            Else
                                netPayment = 0
                            End If

                            qgTC.SetCellValue(BUDGETLEFT, e.RowIndex, "$" & String.Format("{0:#,###.00}", dblCurBal - netPayment))
                        End If
                    Catch ex As Exception
                        DisplayStatus("An error occurred validating account class: " + ex.Message)
                        booAcctError = True
                    End Try
' The shared exit of the account-class case. The status is cleared only when no error was flagged,
' and the Finally block repeats the same test.
L3:

                    If Not booAcctError Then
                        DisplayStatus("")
                    End If

                Case PAYMENT
                    Dim accClass As String = GetUnformattedAcctClass(e.RowIndex)

                    ' Unlike the account-class path, this copies payment to net payment whenever
                    ' their text differs, whether or not the payment is numeric.
                    If qgTC.Rows(e.RowIndex).Cells(C_COL_NETPAYMENT).Value.ToString <> qgTC.Rows(e.RowIndex).Cells(PAYMENT).Value.ToString Then
                        qgTC.Rows(e.RowIndex).Cells(C_COL_NETPAYMENT).Value = qgTC.Rows(e.RowIndex).Cells(PAYMENT).Value
                    End If

                    ' Budget left is blanked when the row has no class, or when its class has not
                    ' yet been validated and cached.
                    If accClass = "" Then
                        qgTC.SetCellValue(BUDGETLEFT, e.RowIndex, "")
                    ElseIf Not _ValidAcctBals.ContainsKey(accClass) Then
                        qgTC.SetCellValue(BUDGETLEFT, e.RowIndex, "")
                    Else
                        Dim LineBudgetVal As Double = _ValidAcctBals(accClass)
                        Dim netPayment As Double
                        If Not qgTC.GetCellValue(C_COL_NETPAYMENT, e.RowIndex).Equals(DBNull.Value) Then
                            ' CDbl on a non-numeric net payment throws. The outer Catch discards
                            ' that, leaving budget left unchanged.
                            netPayment = CDbl(qgTC.GetCellValue(C_COL_NETPAYMENT, e.RowIndex))
                        Else
                            netPayment = 0
                        End If
                        qgTC.SetCellValue(BUDGETLEFT, e.RowIndex, "$" & String.Format("{0:#,###.00}", LineBudgetVal - netPayment))
                    End If
            End Select

        Catch ex As Exception
        Finally
            ' Runs for every exit inside the second Try, so the cursor reset here also frees the
            ' account-class guard above.
            Cursor = Cursors.Default
            _SSManager.ProgressbarPanel.Style = ProgressBarStyle.Continuous
            _SSManager.setProgress(100)
            _SSManager.ProgressbarPanel.Visible = False
            If Not booAcctError Then
                DisplayStatus("")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Payment or use-tax edits recompute that row's use-tax amount before the totals. Edits to net
    ''' payment or use-tax amount only refresh the totals. Outside NONE_MODE, an edit also marks the
    ''' form dirty unless the column is excluded below.
    ''' </summary>
    Private Sub qgTC_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgTC.CellValueChanged
        If _FormIsClosing Then
            Exit Sub
        End If
        If _FormLoaded Then

            Select Case e.ColumnIndex
                Case C_COL_PAYMENT
                    CalculateUseTaxAmtByRow(e.RowIndex)
                    DisplayTotals()
                Case C_COL_USETAX
                    CalculateUseTaxAmtByRow(e.RowIndex)
                    DisplayTotals()
                Case C_COL_NETPAYMENT
                    DisplayTotals()
                Case C_COL_USETAXAMT
                    DisplayTotals()
            End Select

            If _mode <> DATA_FORM_MODE.NONE_MODE Then
                ' Negative indexes, the last column (index Count - 1) and read-only columns never
                ' set the dirty flag.
                If e.ColumnIndex < 0 OrElse e.ColumnIndex >= (qgTC.Columns.Count - 1) OrElse qgTC.Columns(e.ColumnIndex).ReadOnly Then
                    Exit Sub
                End If
                SetDirtyFlag()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handling this event keeps the grid from showing its default data-error dialog for bad cell
    ''' values.
    ''' </summary>
    Private Sub qgTC_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles qgTC.DataError
        e.Cancel = False
    End Sub

    ''' <summary>
    ''' Records which column the user started editing when the grid raises Dirty. booAcctClassChange
    ''' and booPaymentChange are only set here and never cleared by this handler.
    ''' </summary>
    Private Sub qgTC_Dirty(ByVal Reason As String) Handles qgTC.Dirty
        Try

            If qgTC.CurrentCell Is Nothing Then
                Exit Sub
            End If

            If qgTC.GetCurrentColumn() = C_COL_ACCTNUMBER Then
                booAcctClassChange = True
            ElseIf qgTC.GetCurrentColumn() = C_COL_PAYMENT Then
                booPaymentChange = True
            End If

        Catch ex As NullReferenceException
            ' not a valid row, skip this event
        Catch ex As Exception

        End Try

    End Sub
#End Region

#Region " AcctClass QCC EVENTS "
    ''' <summary>
    ''' Runs when the grid shows an editing control, and only acts if that control is an
    ''' account-class control. It turns pseudo mode off, hides the pseudo label, rewires
    ''' PseudoModeChanged, copies the account column font, and loads the recent-account list when
    ''' one exists.
    ''' </summary>
    Private Sub qgTC_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles qgTC.EditingControlShowing

        Dim accountClass As TELTANORAccountClass = TryCast(e.Control, TELTANORAccountClass)
        If accountClass IsNot Nothing Then

            accountClass.PseudoMode = False
            tslPseudoMode.Visible = False
            Try
                ' Removing before adding keeps a single subscription, because the grid reuses the
                ' same editing control for later edits.
                RemoveHandler accountClass.PseudoModeChanged, AddressOf HandlePseudoModeChanged
            Catch
            End Try
            Try
                AddHandler accountClass.PseudoModeChanged, AddressOf HandlePseudoModeChanged
            Catch

            End Try
            Try
                accountClass.Font = New Font(Me.qgTC.Columns(C_COL_ACCTNUMBER).DefaultCellStyle.Font.Name, Me.qgTC.Columns(C_COL_ACCTNUMBER).DefaultCellStyle.Font.SizeInPoints)

                With accountClass
                    ' This Return only skips LoadList, since the pseudo-mode, handler and font
                    ' setup above are already done.
                    If __mruAccounts Is Nothing OrElse __mruAccounts.Length = 0 Then
                        Return
                    End If
                    .LoadList(__mruAccounts)
                End With
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Called when pseudo mode toggles in the account-class editing control. Turning it on just
    ''' clears _LookupPseudo. Turning it off resolves the typed text as a pseudo code on the server,
    ''' formats the result and writes it to the account number cell of the edited row. The Finally
    ''' block clears _LookupPseudo on every path.
    ''' </summary>
    Private Sub HandlePseudoModeChanged(ByVal sender As Object, ByVal pseudo As Boolean)
        Try


            ' In NONE_MODE the toggle is ignored and the pseudo label keeps its state.
            If Mode = DATA_FORM_MODE.NONE_MODE Then
                Return
            End If
            Me.tslPseudoMode.Visible = pseudo

            Dim ec As TELTANORSystem.GUI.Controls.TELTANORAccountClassEditingControl = TryCast(sender, TELTANORSystem.GUI.Controls.TELTANORAccountClassEditingControl)
            If ec Is Nothing Then
                Return

            End If
            If pseudo = True Then
                _LookupPseudo = ""
                Exit Sub
            End If
            Dim result As String = ""
            Dim newStr As String = ""
            ' Trimmed text that is blank means no pseudo code was typed, so the control's own
            ' account text is used instead.
            _LookupPseudo = Trim(ec.Text)
            If _LookupPseudo <> "" Then
                ' Button pushed and pseudo turned off
                result = GlobalServerCalls.GetResolvedAcctClassFromPseudoCode(EntryPoint._MySocketProxy, TELTANORClass.UserDiNo, TELTANORClass.UserYear, _LookupPseudo)

                If String.IsNullOrEmpty(result) Then
                    DisplayStatus("Pseudo code '" & _LookupPseudo & "' could not be resolved")
                    ' An unresolved code is reported in both the status line and a dialog. The
                    ' edited row index is kept in _CurrentGridRow, and the cell is left unchanged.
                    MsgBox("Pseudo code '" & _LookupPseudo & "' could not be resolved", MsgBoxStyle.Critical, "Pseudo code resolution failed")
                    _LookupPseudo = ""
                    Try
                        _CurrentGridRow = ec.EditingControlRowIndex
                    Catch
                    End Try
                    Return
                End If

                newStr = qacAccount.FormatAcct(result)
            Else
                newStr = ec.GetAccountText
            End If
            Dim index As Integer = ec.EditingControlRowIndex
            If String.IsNullOrEmpty(newStr) Then
                ' An empty account falls back to the formatted FldPresetAllFields value, and
                ' _CurrentGridRow is left as it was.
                qgTC.SetCellValue(Me.qgTC.Columns("colAcctNumber").Index, index, qacAccount.FormatAcct(qacAccount.FldPresetAllFields))
                Exit Sub
            End If
            ' Reset to -1 only when a resolved or typed account is written back.
            _CurrentGridRow = -1
            qgTC.SetCellValue(Me.qgTC.Columns("colAcctNumber").Index, index, newStr)
        Catch ex As Exception
        Finally
            _LookupPseudo = ""
        End Try
    End Sub


#End Region
End Class
