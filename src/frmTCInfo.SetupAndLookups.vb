Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmTCInfo
    Inherits System.Windows.Forms.Form

    Private Sub GetUserSecurity()
        Dim blankLine As String
        Dim usersecName As String
        Dim x As Integer

        'Get user sec for the PVLU program
        '  even though using trans PV screens, need regular PVLU security
        '  since PVLU security completely overrides PV
        _PVLUUserSec.LoadUserSec(TELTANORSystem.TELTANORNetBase.TELTANORClass.ProcessRequestForUSERSEC("PVLU", 1, 70))

        'Note: PVLU uses validate_dataentry
        booLocalUseValidation = False
        ' "R" selects range validation over up to three lines. Any other value selects list
        ' validation over four lines.
        If _PVLUUserSec.validate_dataentry = "R" Then
            For x = 1 To 3
                usersecName = "PVLU" & String.Format("{0:00}", x)
                'Get user sec for all three range lines
                With _PVLURangeUserSec
                    ' all_data is blanked before each load. A line that loads nothing then
                    ' compares equal to the 48-space string below and is skipped.
                    .all_data = New String(" "c, 48)
                    .LoadUserSec(TELTANORSystem.TELTANORNetBase.TELTANORClass.ProcessRequestForUSERSEC(usersecName, 1, 70))
                End With

                blankLine = New String(" "c, 48)
                'Check to see if we have a 'blank' line of PVLURangeUserSec.
                If _PVLURangeUserSec.ToString = blankLine Then
                    'We have a blank line so don't load range values.
                    '   (Note that range_one will still have some values entered by
                    '     the software.)
                    'Known issue; if a range line with values is dropped, and the range
                    '  lines following move up, it can cause validation against an invalid
                    '  account number which in essence will block people from entering transactions.
                Else
                    'We do not have a blank line so load range values from the security line.
                    'Set local flag denoting we will break down ranges.
                    booLocalUseValidation = True
                    Select Case x
                        Case 1
                            booRange1 = True
                            ' Each range string holds the minimum in its first 8 characters and
                            ' the maximum in its last 8, both trimmed. With exactly 16 characters,
                            ' the two halves are the two bounds.
                            minRange11 = Trim(Microsoft.VisualBasic.Left(_PVLURangeUserSec.range_one.ToString, 8))
                            maxRange11 = Trim(Microsoft.VisualBasic.Right(_PVLURangeUserSec.range_one.ToString, 8))
                            minRange12 = Trim(Microsoft.VisualBasic.Left(_PVLURangeUserSec.range_two.ToString, 8))
                            maxRange12 = Trim(Microsoft.VisualBasic.Right(_PVLURangeUserSec.range_two.ToString, 8))
                            minRange13 = Trim(Microsoft.VisualBasic.Left(_PVLURangeUserSec.range_three.ToString, 8))
                            maxRange13 = Trim(Microsoft.VisualBasic.Right(_PVLURangeUserSec.range_three.ToString, 8))
                        Case 2
                            booRange2 = True
                            minRange21 = Trim(Microsoft.VisualBasic.Left(_PVLURangeUserSec.range_one.ToString, 8))
                            maxRange21 = Trim(Microsoft.VisualBasic.Right(_PVLURangeUserSec.range_one.ToString, 8))
                            minRange22 = Trim(Microsoft.VisualBasic.Left(_PVLURangeUserSec.range_two.ToString, 8))
                            maxRange22 = Trim(Microsoft.VisualBasic.Right(_PVLURangeUserSec.range_two.ToString, 8))
                            minRange23 = Trim(Microsoft.VisualBasic.Left(_PVLURangeUserSec.range_three.ToString, 8))
                            maxRange23 = Trim(Microsoft.VisualBasic.Right(_PVLURangeUserSec.range_three.ToString, 8))
                        Case 3
                            booRange3 = True
                            minRange31 = Trim(Microsoft.VisualBasic.Left(_PVLURangeUserSec.range_one.ToString, 8))
                            maxRange31 = Trim(Microsoft.VisualBasic.Right(_PVLURangeUserSec.range_one.ToString, 8))
                            minRange32 = Trim(Microsoft.VisualBasic.Left(_PVLURangeUserSec.range_two.ToString, 8))
                            maxRange32 = Trim(Microsoft.VisualBasic.Right(_PVLURangeUserSec.range_two.ToString, 8))
                            minRange33 = Trim(Microsoft.VisualBasic.Left(_PVLURangeUserSec.range_three.ToString, 8))
                            maxRange33 = Trim(Microsoft.VisualBasic.Right(_PVLURangeUserSec.range_three.ToString, 8))
                    End Select
                End If
            Next x
        Else
            '***  List Validation.  ***
            For x = 1 To 4
                usersecName = "PVLU" & String.Format("{0:00}", x)
                'Get user sec for all four list sec lines
                With _PVLUListUserSec
                    ' List lines are 56 characters, not 48, so they need their own blank
                    ' comparison string.
                    .all_data = New String(" "c, 56)
                    .LoadUserSec(TELTANORSystem.TELTANORNetBase.TELTANORClass.ProcessRequestForUSERSEC(usersecName, 1, 70))
                End With
                blankLine = New String(" "c, 56)

                'Check to see if we have a 'blank' line of PVLUListUserSec.
                If _PVLUListUserSec.ToString = blankLine Then
                    'We have a blank line so don't load range values.
                    '   (Note that range_one will still have some values entered by
                    '     the software.)
                    'Known issue; if a range line with values is dropped, and the range
                    '  lines following move up, it can cause validation against an invalid
                    '  account number which in essence will block people from entering transactions.
                Else
                    'We do not have a blank line so load range values from the security line.
                    'Set local flag denoting we will break down lists.
                    booLocalUseValidation = True
                End If
            Next x
        End If
    End Sub
    'Load open batches into combo box.
    Public Function GetOpenBatches() As Boolean

        Dim strTmp As String
        Dim row As Integer

        ' fill batch numbers drop down
        PopulateBatchesDropDown()

        ' RowCount is used as a Boolean, so any non-zero row count counts as having results.
        If EntryPoint._mainForm.utlTravelClaimsResults.qgResults.RowCount Then
            strTmp = EntryPoint._mainForm.utlTravelClaimsResults.GetCurrentTNXNumber(False)
            row = EntryPoint._mainForm.utlTravelClaimsResults.GetRowIndex(strTmp)
            ' If the current transaction is not in the results, strBatchNumber keeps its previous
            ' value.
            If row <> -1 Then
                strBatchNumber = CStr(EntryPoint._mainForm.utlTravelClaimsResults.qgResults.GetCellValue(COL_Seq_5, row))
            End If
        End If
        ' In edit mode, the reused batch or the first open batch is chosen. The change handler is
        ' then called directly, because setting the same index raises no event.
        If Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.EditMode Then
            If _PrefReuseBatch Then
                SelectItemByString(qcbBatchNumber, ReuseBatch, True, True, -1)
            ElseIf qcbBatchNumber.Items.Count > 0 Then
                'Changing the SelectedIndex triggers SelectedIndexChanged event
                'except when the index value and the original value are the same
                qcbBatchNumber.SelectedIndex = 0
            End If
            'perform batch number change actions
            qcbBatchNumber_SelectedIndexChanged(Nothing, New EventArgs)
            qcbBatchNumber.Visible = True
            qtbBatchNumber.Visible = False
        Else
            ' load existing batch number data
            If qcbBatchNumber.Items.Count < 1 Then
                ' With no open batches outside edit mode, the read-only text box shows the batch,
                ' and False tells the caller that nothing can be selected.
                qcbBatchNumber.Visible = False
                qtbBatchNumber.Visible = True
                GetBatchInfo(strBatchNumber)
                If _BatchData.strBatchDesc <> "" Then
                    qtbBatchNumber.Text = strBatchNumber & " - " & _BatchData.strBatchDesc
                Else
                    qtbBatchNumber.Text = strBatchNumber & " not found"
                End If
                Return False
            End If

            SelectItemByString(qcbBatchNumber, strBatchNumber, True, True, -1)
            'perform batch number change actions
            qcbBatchNumber_SelectedIndexChanged(Nothing, New EventArgs)
            ' The record's batch is not among the open batches, so its description is looked up
            ' and shown as free text in both controls.
            If qcbBatchNumber.SelectedIndex = -1 AndAlso IsNumeric(strBatchNumber) Then
                GetBatchInfo(strBatchNumber)
                If _BatchData.strBatchDesc <> "" Then
                    qtbBatchNumber.Text = strBatchNumber & " - " & Trim(_BatchData.strBatchDesc)
                    qcbBatchNumber.Text = strBatchNumber & " - " & Trim(_BatchData.strBatchDesc)
                Else
                    qtbBatchNumber.Text = strBatchNumber & " not found"
                    qcbBatchNumber.Text = strBatchNumber & " not found"
                End If
            End If
            qcbBatchNumber.Visible = True
            qtbBatchNumber.Visible = False
            qcbBatchRefresh.Visible = qcbBatchNumber.Visible
        End If

        ' True means the batch combo is in use.
        Return True

    End Function
    'Position cursor on data record.
    Private Sub MoveCursor(ByRef StrDir As String)
        Dim currRow As Integer
        Dim lastRow As Integer
        Dim row As Integer

        currRow = EntryPoint._mainForm.utlTravelClaimsResults.qgResults.GetCurrentRow()
        lastRow = EntryPoint._mainForm.utlTravelClaimsResults.qgResults.GetTotalRows() - 1
        ' Navigation wraps around: Prev from the first row goes to the last row, and Next from the
        ' last row goes to the first. Any direction other than First, Prev or Next goes to the
        ' last row.
        If StrDir = "First" Then
            row = 0
        ElseIf StrDir = "Prev" Then
            If currRow = 0 Then
                row = lastRow
            Else
                row = currRow - 1
            End If
        ElseIf StrDir = "Next" Then
            If currRow = lastRow Then
                row = 0
            Else
                row = currRow + 1
            End If
        Else
            row = lastRow
        End If
        EntryPoint._mainForm.utlTravelClaimsResults.qgResults.GoToRow(row)

        Call EntryPoint._mainForm.utlTravelClaimsResults.GetTCInfo()
        ' The batch number is read from the new row only after GoToRow and GetTCInfo have run.
        strBatchNumber = CStr(EntryPoint._mainForm.utlTravelClaimsResults.qgResults.GetCellValue(COL_Seq_5, row))

    End Sub
    'Show all lines for selected document.
    Public Sub ShowTCDetailResults()
        Dim flag1099 As String

        Try

            SetFY()
            qgTC.Visible = True

            Try

                If _FormLoaded = False Then
                    Me._PVDetailBindingSource.DataSource = _TCData.PVInfoAsDataset
                Else
                    'Workaround to avoid repainting error message at the beginning
                    _FormLoaded = False
                    Me._PVDetailBindingSource.DataSource = _TCData.PVInfoAsDataset
                    ' The flag is set back to True only when binding succeeds. If an exception is
                    ' swallowed above, it stays False.
                    _FormLoaded = True
                End If
            Catch ex As Exception
            End Try

            If Not _PVDetailBindingSource.DataSource Is Nothing Then
                ' The bound dataset's rows are read from the table named "Table1".
                _PVDetailBindingSource.DataMember = "Table1"

                'Sometimes the designer lost the 1099 combo column.
                If qgTC.Columns.Count = 0 OrElse qgTC.Columns(COL_Seq_6) Is Nothing OrElse qgTC.Columns(COL_Seq_6).GetType.Name <> "DataGridViewComboBoxColumn" Then
                    ' The grid is unbound before the column set is re-added, and is bound again to
                    ' the binding source below.
                    qgTC.DataSource = Nothing
                    qgTC.Columns.AddRange(colAcctLookup, colAcctNumber, colPayment, _
                                                    colDescription, colUseTax, colUseTaxAmt, _
                                                    col1099, colNetPayment, colBdgBal, _
                                                    colOverdrawnAmt, colRemainBal, colfundStatus)
                End If

                qgTC.DataSource = _PVDetailBindingSource
                qgTC.Columns(COL_Seq_1).HeaderText = objDistrict.AcctTitle.Trim
                qgTC.Columns(COL_Seq_1).HeaderCell.Style.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular)
                qgTC.Columns(COL_Seq_1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                flag1099 = Space(1)
                ' The result is one 1099 value, either the vendor preset or a blank.
                flag1099 = Populate1099Flags(CType(qgTC.Columns(COL_Seq_6), DataGridViewComboBoxColumn))

                'Put vendor preset variable in column
                Dim X As Integer
                ' Every loaded line is overwritten with that same 1099 value.
                For X = 0 To qgTC.RowCount - 1
                    Try
                        qgTC.SetCellValue(COL_Seq_6, X, flag1099)
                    Catch ex As Exception
                        'Prevent error since we are trying to save to a column of type string and
                        'sometimes an object event is being fired because that colum in infact a
                        'combobox.
                    End Try
                Next X

            End If

        Catch ex As Exception
            'Meant to capture Trace not set error.
        End Try

        'Always display the totals
        DisplayTotals()

    End Sub

    Private Function Populate1099Flags(ByVal cmb1099Col As DataGridViewComboBoxColumn) As String
        Dim retValue As String = Space(1)
        With cmb1099Col
            .Items.Clear()
            'Fill drop down for 1099 column in the grid.
            .Items.Add(Space(1))
            For Each chr As Char In UcVendorDisplay1.The1099stuff.ToCharArray()
                ' Only characters above a space are added, so padding in the vendor's 1099 string
                ' adds no entries.
                If chr > " "c Then
                    .Items.Add(chr.ToString())
                End If
            Next
            'Add the missing Y/N value into the box if the vendor data did not have it.
            If Not cmb1099Col.Items.Contains("N") Then
                cmb1099Col.Items.Add("N")
            End If
            If Not cmb1099Col.Items.Contains("Y") Then
                cmb1099Col.Items.Add("Y")
            End If

            ' Outside edit mode, or without a vendor record, the value stays a single space.
            If Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.EditMode AndAlso Not CurrVendorRecord Is Nothing Then
                ' The preset is used only when the vendor is flagged "Y" and has a non-blank
                ' preset. Otherwise the vendor's flag itself is used.
                If CurrVendorRecord.Value.Ve1099Flag = "Y" AndAlso Not String.IsNullOrEmpty(Trim(CurrVendorRecord.Value.Ve1099Preset)) Then
                    retValue = CurrVendorRecord.Value.Ve1099Preset
                Else
                    retValue = CurrVendorRecord.Value.Ve1099Flag
                End If
            End If
        End With
        Return retValue
    End Function

    Public Function InvokeVendorSearch(Optional ByVal ShowErrorMsg As Boolean = True) As Boolean
        If Not _ReadyToProcessData Then Return False

        If _TCData Is Nothing Then
            MsgBox("No payment records found", vbExclamation)
            Call EntryPoint._mainForm.DisplayStatus("No payment records found", "", False, False)
            Call TELTANORGlobal.CloseProgress()
            Return False
        End If

        'sets cursor
        Cursor.Current = Cursors.WaitCursor

        ' setup use tax flag column
        Dim useTaxFlagColumn As DataGridViewComboBoxColumn = CType(qgTC.Columns(COL_Seq_4), DataGridViewComboBoxColumn)
        useTaxFlagColumn.Items.Clear()

        useTaxFlagColumn.Items.Add("N")
        If CoreRoutines.BlankStringValue(gDefaultTaxRate) Then
            useTaxFlagColumn.Items.Add("Y - 0.000")
        Else
            ' gDefaultTaxRate is read as five digits: the first two are whole units and the last
            ' three are decimals. For example, "07250" becomes 07.250, a rate of 7.25. Only the
            ' first two and last three characters are used.
            useTaxFlagColumn.Items.Add("Y - " & CDec(Microsoft.VisualBasic.Left(gDefaultTaxRate, 2) & "." & Microsoft.VisualBasic.Right(gDefaultTaxRate, 3)))
        End If

        ' try vendor to get use tax rates for combobox if any
        UcVendorDisplay1.VendorNumber = _TCData._PVHeaderData.PVHeader.AphdViVe

        If Not UcVendorDisplay1.IsVendorValid Then
            Call DisplayStatus(UcVendorDisplay1.InValidReason)
            Call TELTANORGlobal.CloseProgress()
            Cursor.Current = Cursors.Default
            Return False
        End If
        ' Errors from the vendor rates are swallowed, so the combo still offers at least the "N"
        ' and "Y" entries.
        Try
            GetUseTax()
            ' Rate 1 is listed only when it is above zero. Rate 2 is listed whenever it is
            ' non-zero, because the decimal is tested as a Boolean.
            If _UseTax1 > 0 Then useTaxFlagColumn.Items.Add("1 - " & Format(_UseTax1, STR_00))
            If _UseTax2 Then useTaxFlagColumn.Items.Add("2 - " & Format(_UseTax2, STR_00))

        Catch ex As Exception
        End Try

        ' close vendor search progess object
        Call TELTANORGlobal.CloseProgress()
        ' restore mouse pointer
        Cursor.Current = Cursors.Default
        ' Lets the restored cursor and the closed progress window repaint before returning.
        System.Windows.Forms.Application.DoEvents()

        Return True

    End Function
    Public Sub GetUseTax()
        If CurrVendorRecord IsNot Nothing Then
            ' Rates come from the first two entries of the vendor's UTaxRate. Without a vendor
            ' record, both rates are zero.
            _UseTax1 = CDec(CurrVendorRecord.Value.UTaxRate(0))
            _UseTax2 = CDec(CurrVendorRecord.Value.UTaxRate(1))
            Exit Sub
        End If
        _UseTax1 = 0
        _UseTax2 = 0
    End Sub

    Private Sub ClearForm()
        UcVendorDisplay1.VendorNumber = ""
        qtbBatchNumber.Text = ""
        qtbDescription.Text = ""
        If _AutonumberOn Then
            ' With autonumbering on, the invoice number shows "*AUTO*" instead of being blank.
            qtbInvoiceNo.Text = "*AUTO*"
        Else
            qtbInvoiceNo.Text = ""
        End If

        qcbWarrantNo.Clear()
        DisplayExtraInfo("not supplied", qcbWarrantNo.Text, "not supplied", "not supplied")

        qgTC.ClearGrid()
        qtbFY.Clear()
    End Sub

    Private Sub SetAccountQ(ByVal row As Integer)
        Dim presetAcct As String = ""

        presetAcct = New String(" "c, objDistrict.AcctclassLen)

        qgTC.Columns(COL_Seq_0).Visible = True

        ' The district account setup is built only once, the first time AcctTitle is found empty.
        If qacAccount.CurrGLDSYSDistrict.AcctTitle Is Nothing Then
            ' set up district account setup for account validation
            SetUpAccountClass(qacAccount, objDistrict, True)
        End If

        presetAcct = qacAccount.CurrGLDSYSDistrict.AcctPreset
        ' The new line's account cell starts from the district's preset account, formatted for
        ' display.
        qgTC.SetCellValue(COL_Seq_1, row, qacAccount.FormatAcct(presetAcct))

    End Sub
    Private Sub SetupIcons()

        Icon = TELTANORGlobal.GetTELTANORIcon("icoQSSACCOUNTSPAYABLE24")

        SetupMenuAndButtonAuto(ChangeMenuItem, tsbChange, "icoUP24", Nothing, Nothing)
        SetupMenuAndButtonAuto(InspectMenuItem, tsbInspect, "icoSEARCH224", Nothing, Nothing)
        SetupMenuAndButtonAuto(SaveAndReturnMenuItem, tsbSaveandReturn, "icoRETURN24", Nothing, Nothing)
        SetupMenuAndButtonAuto(SaveAndStayMenuItem, tsbSaveandStay, "icoFLOPPY24", Nothing, Nothing)
        SetupMenuAndButtonAuto(DeleteRecordMenuItem, tsbDelete, "icoDELETE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(ExitMenuItem, tsbExit, "icoKILLAPP24", Nothing, Nothing)
        SetupMenuAndButtonAuto(PrintScreenMenuItem, tsbPrintScreen, "icoPRINTSCREEN24", Nothing, Nothing)

        SetupMenuAndButtonAuto(tsmGridOutput, tsbGridOutput, "icoTABLE24", Nothing, Nothing)

        SetupMenuAndButtonAuto(tsmInstaprint, tsbInstaprint, "icoWRITE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(FirstRecordMenuItem, tsbFirst, "icoFIRST24", Nothing, Nothing)
        SetupMenuAndButtonAuto(PreviousRecordMenuItem, tsbPrevious, "icoPREVIOUS24", Nothing, Nothing)
        SetupMenuAndButtonAuto(NextRecordMenuItem, tsbNext, "icoNEXT24", Nothing, Nothing)
        SetupMenuAndButtonAuto(LastRecordMenuItem, tsbLast, "icoLAST24", Nothing, Nothing)
        SetupMenuAndButtonAuto(tsmAttachments, tsbAttachments, "icoFOLDER24", Nothing, Nothing)

        qcbBatchRefresh.Image = TELTANORGlobal.GetTELTANORIcon("icoREFRESH16").ToBitmap
        tsbStopVendorLookup.ToolTipText = "Stop Vendor Lookup"
        tsbStopVendorLookup.Image = TELTANORGlobal.GetTELTANORIcon("icoALARM24").ToBitmap
        tsbStopAccountLookup.ToolTipText = "Stop Account Lookup"
        tsbStopAccountLookup.Image = TELTANORGlobal.GetTELTANORIcon("icoALARM24").ToBitmap

        tsbDeleteRow.Image = TELTANORGlobal.GetTELTANORIcon("icoDELETE24").ToBitmap
        cmsMessagePanel_Clear.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE16").ToBitmap
        cmsMessagePanel_Copy.Image = TELTANORGlobal.GetTELTANORIcon("icoCOPY116").ToBitmap
    End Sub

    Private Sub CalculateUseTaxAmtByRow(ByVal RowIndex As Integer)
        Try
            'Validate that the row index is valid
            If RowIndex < 0 OrElse RowIndex > qgTC.RowCount - 1 Then
                Exit Sub
            End If

            'Is there data for the use tax flag
            If qgTC.Rows(RowIndex).Cells(COL_Seq_4) Is Nothing OrElse _
               qgTC.Rows(RowIndex).Cells(COL_Seq_4).Value Is Nothing OrElse _
               qgTC.Rows(RowIndex).Cells(COL_Seq_4).Value Is DBNull.Value OrElse _
               qgTC.Rows(RowIndex).Cells(COL_Seq_4).Value.ToString.Length = 0 OrElse _
               qgTC.Rows(RowIndex).Cells(COL_Seq_4).Value.ToString.Substring(0, 1) = "N" Then
                'No value means don't tax it
                qgTC.Rows(RowIndex).Cells(COL_Seq_5).Value = 0.ToString("C")
                ' A blank flag or one starting with "N" always shows a zero use tax, whatever the
                ' payment amount.
                Exit Sub
            End If

            'Is there a dollar amount to compute
            If qgTC.Rows(RowIndex).Cells(COL_Seq_2) Is Nothing OrElse _
               qgTC.Rows(RowIndex).Cells(COL_Seq_2).Value Is DBNull.Value OrElse _
               qgTC.Rows(RowIndex).Cells(COL_Seq_2).Value.ToString.Length = 0 OrElse _
               Not IsNumeric(qgTC.Rows(RowIndex).Cells(COL_Seq_2).Value.ToString) Then
                'No value means don't tax it
                qgTC.Rows(RowIndex).Cells(COL_Seq_5).Value = 0.ToString("C")
                ' A missing or non-numeric payment also gives zero tax instead of an error.
                Exit Sub
            End If

            'Calculate the tax amount.
            Dim linePayment As New TELTANORSystem.Databases.GLDSYS.PO_PAYMENT("")
            ' Only the first character of the choice ("Y", "1" or "2") goes to ComputeUTaxPO. The
            ' rate text after it is for display only.
            linePayment.Flag = qgTC.Rows(RowIndex).Cells(COL_Seq_4).Value.ToString.Substring(0, 1)
            linePayment.Amount = CType(qgTC.Rows(RowIndex).Cells(COL_Seq_2).Value, Double)
            ComputeUTaxPO(linePayment, CurrVendorRecord)
            qgTC.Rows(RowIndex).Cells(COL_Seq_5).Value = linePayment.UAmount.ToString("C")
        Catch ex As Exception
            'Protect error
        End Try
    End Sub

    Private Sub CalculateUseTaxAmt()
        If qgTC.CurrentRow Is Nothing Then Exit Sub
        CalculateUseTaxAmtByRow(qgTC.CurrentRow.Index)
    End Sub

    Private Sub GetAPYUTXSecurity()
        '-------------------------------------------------------------------------
        'Description:  This sub will get the APYUTX series security and
        '              compute the use tax amount of the current row.
        '-------------------------------------------------------------------------

        _APYUTXUserSec.LoadUserSecAPYUTX(TELTANORSystem.TELTANORNetBase.TELTANORClass.ProcessRequestForUSERSEC("APYUTX", 1, 70))
        EntryPoint.APYUTXUserSec = _APYUTXUserSec.ToString

        ' Needs a current row with a numeric payment cell. There is no guard here, so call it only
        ' after a row is selected.
        Dim lineAmount As Decimal = CDec(qgTC.Rows(qgTC.CurrentRow.Index).Cells(COL_Seq_2).Value)

        If EntryPoint.APYUTXUserSec = "Y" Then
            ' Straight percentage of the line amount. For example, a rate of 7.25 on 100.00 gives
            ' 7.25.
            _uAmount = _uTrate / 100 * lineAmount
        Else
            ' When the APYUTX setting is not "Y", the amount is scaled down by the gap between the
            ' default rate and the line rate. For example, with a default of "08000" (8.000), a
            ' rate of 7.25 and an amount of 100, the result is 7.25 / 1.0075, about 7.20. A line
            ' rate equal to the default gives the same result as the "Y" branch.
            _uAmount = _uTrate / 100 * lineAmount / (1.0 + (CDec(Microsoft.VisualBasic.Left(gDefaultTaxRate, 2) & "." & Microsoft.VisualBasic.Right(gDefaultTaxRate, 3)) - _uTrate) / 100)
        End If
        qgTC.Rows(qgTC.CurrentRow.Index).Cells(COL_Seq_5).Value = _uAmount.ToString("C")
    End Sub


End Class
