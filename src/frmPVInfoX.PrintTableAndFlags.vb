' Lays out the pay voucher grid lines as a separate read-only table for printing, fills the use
' tax and 1099 flag drop-down lists, and computes use tax rates and amounts. BuildPVTable calls
' BuildBindPVINSPTable to get an empty, bound table with fixed column names, copies each qgPV row
' into it, styles it, and hands it to ccPVLines. PopulateUseTaxFlags calls ComputeUTax once per
' candidate flag to decide which options to list and with what rate. It then maps each row's saved
' flag onto the new option text. GridComboColumnsSelectedIndexChanged sends combo changes in the
' grid to UpdateUTAmounts or UpdateVendorFlag. ShowAddAgain and IsAddModeAllowed reset the form
' for another add and gate the Add button.
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmPVInfoX
    Inherits System.Windows.Forms.Form

#Region "Attributes / Properties"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Returns whatever ccPVLines.ToString produces after the styled grid is placed in it, so
    ''' ccPVLines is cleared and refilled on every call.
    ''' </summary>
    Private Function BuildPVTable() As String
        Dim cssGrid As New ucPVInstaprint
        Dim dt As New DataTable
        Dim myFont As New Font("Courier New", 8)
        Dim myRow As DataRow
        Dim htRowMatrix As Dictionary(Of Integer, Integer)
        Dim htColorMatrix As Dictionary(Of Integer, Color)
        cssGrid.grdPVInstaprint.ClearGrid()

        ' Must run before the loop: it creates the columns that the row writes below address by
        ' name, and binds dt to the grid so the added rows appear there.
        BuildBindPVINSPTable(cssGrid.grdPVInstaprint, dt)

        For i = 0 To qgPV.RowCount - 1
            myRow = dt.NewRow()
            ' If any cell read or write fails, the rest of that row stays blank, but the row is
            ' still added at 42, so the table keeps one row per grid row.
            Try
                myRow(objDistrict.AcctTitle.Trim()) = qgPV.GetCellValue(COLI_ACCTNUMBER, i).ToString()
                myRow(STR_Payment) = "$" & FormatNumericString(qgPV.GetCellValue(COLI_PAYMENT, i).ToString(), "#,##0.00")
                myRow(STR_Description) = qgPV.GetCellValue(COLI_DESCRIPTION, i).ToString()
                myRow(STR_Description2) = qgPV.GetCellValue(COLI_DESCRIPTION2, i).ToString()
                myRow(STR_UseTaxFlag) = qgPV.GetCellValue(COLI_USETAXFLAG, i).ToString()
                myRow(STR_UseTax) = "$" & FormatNumericString(qgPV.GetCellValue(COLI_USETAX, i).ToString(), "#,##0.00")
                myRow(STR_1099Flag) = qgPV.GetCellValue(COLI_1099FLAG, i).ToString()
                myRow(STR_DiscountFlag) = qgPV.GetCellValue(COLI_DISCOUNTFLAG, i).ToString()
                myRow(STR_NetPayment) = "$" & FormatNumericString(qgPV.GetCellValue(COLI_NETPAYMENT, i).ToString(), "#,##0.00")
                myRow(STR_BudgetBalance) = "$" & FormatNumericString(qgPV.GetCellValue(COLI_BDGBAL, i).ToString(), "#,##0.00")
            Catch ex As Exception
                'Do Nothing
            End Try
            dt.Rows.Add(myRow)
        Next

        ' An extra empty row goes at the end; the height and colour settings below turn it into a
        ' thin black rule under the data.
        myRow = dt.NewRow()
        dt.Rows.Add(myRow)

        htRowMatrix = New Dictionary(Of Integer, Integer)()
        htColorMatrix = New Dictionary(Of Integer, Color)()
        Dim htFontMatrix As Dictionary(Of Integer, Font) = New Dictionary(Of Integer, Font)()

        Dim boldFont As Font = New Font("Courier New", 8, FontStyle.Bold)

        ' The key is the last grid row, which is the blank row just appended, since the grid is
        ' bound to dt and adding rows is turned off. Its height of 3 makes it a line rather than a
        ' text row.
        htRowMatrix(cssGrid.grdPVInstaprint.Rows.Count - 1) = 3

        htColorMatrix(cssGrid.grdPVInstaprint.Rows.Count - 1) = Color.Black

        cssGrid.SetRowHeights(htRowMatrix)
        cssGrid.SetRowColors(htColorMatrix)

        cssGrid.grdPVInstaprint.HeaderFont = myFont
        cssGrid.grdPVInstaprint.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        ' Column indexes 0 to 9 follow the order in which BuildBindPVINSPTable adds the columns,
        ' so reordering there shifts every style below. Column 0 keeps the account title as its
        ' header.
        cssGrid.grdPVInstaprint.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        cssGrid.grdPVInstaprint.Columns(0).DefaultCellStyle.Font = myFont
        cssGrid.grdPVInstaprint.Columns(0).Width = 300

        cssGrid.grdPVInstaprint.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        cssGrid.grdPVInstaprint.Columns(1).DefaultCellStyle.Font = myFont
        cssGrid.grdPVInstaprint.Columns(1).DefaultCellStyle.Format = "N"
        cssGrid.grdPVInstaprint.Columns(1).HeaderText = STR_Payment
        cssGrid.grdPVInstaprint.Columns(1).Width = 100

        cssGrid.grdPVInstaprint.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        cssGrid.grdPVInstaprint.Columns(2).DefaultCellStyle.Font = myFont
        cssGrid.grdPVInstaprint.Columns(2).HeaderText = STR_Description
        cssGrid.grdPVInstaprint.Columns(2).Width = 300

        cssGrid.grdPVInstaprint.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        cssGrid.grdPVInstaprint.Columns(3).DefaultCellStyle.Font = myFont
        cssGrid.grdPVInstaprint.Columns(3).HeaderText = STR_Description2
        cssGrid.grdPVInstaprint.Columns(3).Width = 300

        cssGrid.grdPVInstaprint.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        cssGrid.grdPVInstaprint.Columns(4).DefaultCellStyle.Font = myFont
        cssGrid.grdPVInstaprint.Columns(4).HeaderText = STR_UseTaxFlag
        cssGrid.grdPVInstaprint.Columns(4).Width = 100

        cssGrid.grdPVInstaprint.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        cssGrid.grdPVInstaprint.Columns(5).DefaultCellStyle.Font = myFont
        cssGrid.grdPVInstaprint.Columns(5).DefaultCellStyle.Format = "N"
        cssGrid.grdPVInstaprint.Columns(5).HeaderText = STR_UseTax
        cssGrid.grdPVInstaprint.Columns(5).Width = 100

        cssGrid.grdPVInstaprint.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        cssGrid.grdPVInstaprint.Columns(6).DefaultCellStyle.Font = myFont
        cssGrid.grdPVInstaprint.Columns(6).HeaderText = STR_1099Flag
        cssGrid.grdPVInstaprint.Columns(6).Width = 100

        cssGrid.grdPVInstaprint.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        cssGrid.grdPVInstaprint.Columns(7).DefaultCellStyle.Font = myFont
        cssGrid.grdPVInstaprint.Columns(7).HeaderText = STR_DiscountFlag
        cssGrid.grdPVInstaprint.Columns(7).Width = 100

        cssGrid.grdPVInstaprint.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        cssGrid.grdPVInstaprint.Columns(8).DefaultCellStyle.Font = myFont
        cssGrid.grdPVInstaprint.Columns(8).DefaultCellStyle.Format = "N"
        cssGrid.grdPVInstaprint.Columns(8).HeaderText = STR_NetPayment
        cssGrid.grdPVInstaprint.Columns(8).Width = 100

        cssGrid.grdPVInstaprint.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        cssGrid.grdPVInstaprint.Columns(9).DefaultCellStyle.Font = myFont
        cssGrid.grdPVInstaprint.Columns(9).DefaultCellStyle.Format = "N"
        cssGrid.grdPVInstaprint.Columns(9).HeaderText = STR_BudgetBalance
        cssGrid.grdPVInstaprint.Columns(9).Width = 100

        ' The height grows by 15 per row, counting the blank rule row, so the control is tall
        ' enough to show every line without scrolling.
        cssGrid.Width = 10000
        cssGrid.Height += (15 * cssGrid.grdPVInstaprint.Rows.Count)

        cssGrid.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        cssGrid.BackColor = System.Drawing.Color.FromArgb(221, 232, 232)

        ccPVLines.Clear()
        ccPVLines.AddRow(cssGrid)

        ccPVLines.BackColor = Color.FromArgb(184, 177, 163)


        Return ccPVLines.ToString()

    End Function

    ''' <summary>
    ''' Clears rows, columns and the grid first, so repeated calls start from an empty table rather
    ''' than adding columns twice.
    ''' </summary>
    Private Sub BuildBindPVINSPTable(ByRef gGrid As TELTANORGridNET, ByRef dt As DataTable)
        dt.Clear()
        dt.Columns.Clear()
        gGrid.ClearGrid()

        With dt
            ' The account column is named by the trimmed district account title, the same
            ' expression BuildPVTable uses as the key, so the two must stay identical. Every
            ' column is typed String because values arrive already formatted with "$".
            .Columns.Add(objDistrict.AcctTitle.Trim(), Type.GetType("System.String"))
            .Columns.Add(STR_Payment, Type.GetType("System.String"))
            .Columns.Add(STR_Description, Type.GetType("System.String"))
            .Columns.Add(STR_Description2, Type.GetType("System.String"))
            .Columns.Add(STR_UseTaxFlag, Type.GetType("System.String"))
            .Columns.Add(STR_UseTax, Type.GetType("System.String"))
            .Columns.Add(STR_1099Flag, Type.GetType("System.String"))
            .Columns.Add(STR_DiscountFlag, Type.GetType("System.String"))
            .Columns.Add(STR_NetPayment, Type.GetType("System.String"))
            .Columns.Add(STR_BudgetBalance, Type.GetType("System.String"))
        End With

        ' The grid is bound and made read-only with full-row selection; AllowUserToAddRows is off,
        ' so no placeholder row follows the data.
        gGrid.DataSource = dt
        gGrid.AllowAddNew = False
        gGrid.AllowUserToOrderColumns = True
        gGrid.AllowUserToResizeColumns = True
        gGrid.AllowUserToResizeRows = True
        gGrid.AllowUserToAddRows = False
        gGrid.AllowUserToDeleteRows = False
        gGrid.BackgroundColor = BackColor
        gGrid.RowHeadersVisible = False
        gGrid.Editable = False
        gGrid.SelectionMode = DataGridViewSelectionMode.FullRowSelect

    End Sub

    ''' <summary>
    ''' Each step sits in its own Try, so a failure while clearing the form does not stop the cursor
    ''' placement, status reset or focus change that follow.
    ''' </summary>
    Private Sub ShowAddAgain()

        Try
            ' Mode is set to add before SetFormMode so the form is laid out for a new voucher. The
            ' dirty flag is cleared last so the clearing itself does not count as an edit.
            _mode = DATA_FORM_MODE.ADD_MODE
            DisplayExtraInfo("", "", "", "")
            qgPV.ClearGrid()

            VendorNumber = ""
            SetFormMode()

            ClearDirtyFlag()
        Catch ex As Exception
        Finally

        End Try

        Try
            With qgPV
                ' Moves the current cell to the account column of the last row, but only when that
                ' column exists and the grid has rows.
                If .Columns(COLN_AcctNumber) IsNot Nothing AndAlso .RowCount > 0 Then
                    .CurrentCell = .Rows(.RowCount - 1).Cells(COLN_AcctNumber)
                End If
            End With

        Catch ex As Exception
        Finally
            ' Sits in Finally, so the status line is cleared even when the cursor placement
            ' throws.
            DisplayStatus("")
        End Try

        Try
            ' With automatic numbering the voucher number is not typed, so focus goes to the
            ' invoice date instead of the voucher number box.
            If _AutonumberOn Then
                qdpInvoiceDate.Focus()
            Else
                qtbPayvoucher.Focus()
            End If

        Catch ex As Exception
        Finally

        End Try
    End Sub

    Private Sub PopulateUseTaxFlags()
        ' With no columns the use tax column cannot be looked up, so nothing is done.
        If (qgPV.Columns.Count = 0) Then
            Exit Sub
        End If
        Dim items As DataGridViewComboBoxColumn = DirectCast(qgPV.Columns(qgPV.Columns(COLN_UseTaxFlag).Index), DataGridViewComboBoxColumn)

        Dim DetailRec As New PVManager.PVDetailRecord
        Dim strVendUseTaxFlag As String = ""
        Dim strDefaultFlag As String = ""
        Dim useTaxOptions() As String = {"N", "Y", "1", "2"}
        Dim numberOfRows = qgPV.RowCount
        ' VB sizes the array with upper bound numberOfRows, one slot more than the rows. Rows
        ' skipped below keep Nothing, which VB compares as equal to "" at 279, so those rows later
        ' get the default flag.
        Dim liabilityFlag(numberOfRows) As String
        ' Saves the first character of each row's current flag before the combo items are cleared,
        ' because the cell text is rebuilt from the new items afterwards.
        For i As Integer = 0 To numberOfRows - 1
            If (RowHasRequiredData(i)) Then
                If qgPV.GetCellValue(qgPV.Columns(COLN_UseTaxFlag).Index, i) IsNot Nothing Then
                    Dim strFlag As String = qgPV.GetCellValue(qgPV.Columns(COLN_UseTaxFlag).Index, i).ToString
                    strFlag = Mid(strFlag, 1, 1)
                    liabilityFlag(i) = strFlag
                End If
            End If
        Next

        Try
            items.Items.Clear()
        Catch ex As Exception

        End Try

        ' The vendor's default flag is read only outside add mode; in add mode it stays "" and the
        ' row rewrite at 274 is skipped.
        If (Mode <> DATA_FORM_MODE.ADD_MODE AndAlso CurrVendorRecord IsNot Nothing) Then
            strVendUseTaxFlag = Trim$(CurrVendorRecord.Value.UtDftFlag)
        End If

        ' "N" is listed as-is. "Y", "1" and "2" are each run through ComputeUTax to get a rate and
        ' listed as "flag - rate", for example "1 - 7.25" when the vendor's first rate is 7.25.
        For i As Integer = 0 To useTaxOptions.Length - 1
            If (i > 0) Then
                With DetailRec.Value
                    .ApdtUFlag = useTaxOptions(i)
                End With

                ' DetailRec is reused across options; ComputeUTax zeroes the rate and amount
                ' first, so no value carries over from the previous option.
                ComputeUTax(DetailRec)

                ' A negative rate drops the option. "Y" is listed even at a zero rate, while "1"
                ' and "2" need a rate above zero, so a vendor with no first or second rate gets no
                ' such option.
                If Not (DetailRec.Value.ApdtUTrate < 0.0) Then
                    If (useTaxOptions(i) = "Y") Then
                        items.Items.Add(DetailRec.Value.ApdtUFlag & " - " & DetailRec.Value.ApdtUTrate.ToString)
                        If (strVendUseTaxFlag = "Y") Then
                            strDefaultFlag = DetailRec.Value.ApdtUFlag & " - " & DetailRec.Value.ApdtUTrate.ToString
                        End If
                    ElseIf (DetailRec.Value.ApdtUTrate > 0.0) Then
                        items.Items.Add(DetailRec.Value.ApdtUFlag & " - " & DetailRec.Value.ApdtUTrate.ToString)
                        If (strVendUseTaxFlag = DetailRec.Value.ApdtUFlag) Then
                            strDefaultFlag = DetailRec.Value.ApdtUFlag & " - " & DetailRec.Value.ApdtUTrate.ToString
                        End If
                    End If
                Else
                    ' Don't add the option because the tax rate is invalid
                End If
            Else

                items.Items.Add(useTaxOptions(i))
                If (strVendUseTaxFlag = "N") Then
                    strDefaultFlag = "N"
                End If

            End If
        Next
        ' The pending edit is committed and queued events are processed before the cells are
        ' rewritten with the new item texts.
        qgPV.CommitEdit(Windows.Forms.DataGridViewDataErrorContexts.Commit)
        Application.DoEvents()

        If (strVendUseTaxFlag <> "" AndAlso strDefaultFlag <> "" AndAlso Mode <> DATA_FORM_MODE.ADD_MODE) Then


            For i As Integer = 0 To qgPV.Rows.Count - 1

                ' A saved flag is matched by first character against each item; the first match
                ' wins. If no item matches, for example because that option was dropped, the cell
                ' is left unchanged.
                If (liabilityFlag(i) <> "") Then
                    For j = 0 To items.Items.Count - 1
                        If (liabilityFlag(i) = Mid(items.Items.Item(j).ToString, 1, 1)) Then
                            qgPV.SetCellValue(qgPV.Columns(COLN_UseTaxFlag).Index, i, items.Items.Item(j).ToString)
                            Exit For
                        End If
                    Next

                Else
                    ' Rows that had no saved flag take the vendor default, such as "Y - 8" when
                    ' the vendor default is "Y" and the district rate is 8.
                    qgPV.SetCellValue(qgPV.Columns(COLN_UseTaxFlag).Index, i, strDefaultFlag)
                End If
            Next
        End If

    End Sub

    Private Sub Populate1099Flags()
        Dim items As DataGridViewComboBoxColumn = DirectCast(qgPV.Columns(qgPV.Columns(COLN_1099Flag).Index), DataGridViewComboBoxColumn)

        Try
            items.Items.Clear()
        Catch ex As Exception

        End Try
        With items
            ' A single space is always the first choice, which lets the user pick no 1099 code.
            .Items.Add(Space(1))
            ' Each non-blank character of The1099stuff becomes its own item, so "AB C" yields a
            ' space, then "A", "B" and "C".
            For Each item In UcVendorDisplay1.The1099stuff.ToCharArray()
                If (Not String.IsNullOrEmpty(Trim(item))) Then
                    .Items.Add(CStr(item))
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Changes are ignored in add mode. Otherwise the current cell's column index picks the action;
    ''' other combo columns do nothing.
    ''' </summary>
    Private Sub GridComboColumnsSelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        If (Mode = DATA_FORM_MODE.ADD_MODE) Then
            Exit Sub
        End If

        Dim c As DataGridViewComboBoxEditingControl = TryCast(sender, DataGridViewComboBoxEditingControl)

        Dim iColIndex As Integer
        Dim iRowIndex As Integer

        iColIndex = c.EditingControlDataGridView.CurrentCell.ColumnIndex

        Select Case iColIndex
            Case COLI_USETAXFLAG
                Try
                    iRowIndex = c.EditingControlDataGridView.CurrentCell.RowIndex
                    ' Errors while recomputing the row's use tax are swallowed, leaving the
                    ' amounts as they were.
                    UpdateUTAmounts(iRowIndex)
                Catch ex As Exception

                End Try
            Case COLI_1099FLAG
                UpdateVendorFlag(c)
        End Select
    End Sub

    ''' <summary>
    ''' A 1099 flag chosen in the grid: warns when a non-blank flag other than "N" is chosen for a
    ''' vendor whose Ve1099Flag is not "Y". Any exception leaves the status as it was.
    ''' </summary>
    Private Sub UpdateVendorFlag(ByVal c As DataGridViewComboBoxEditingControl)
        Try
            ' VB's And evaluates all three parts, so the vendor record is read even when the flag
            ' is blank.
            If Not CoreRoutines.BlankStringValue(c.EditingControlFormattedValue.ToString) And
               Mid(c.EditingControlFormattedValue.ToString, 1, 1) <> "N" And
               UcVendorDisplay1.CurrVendorRecord.Value.Ve1099Flag <> "Y" Then
                DisplayStatus("Vendor NOT set up for 1099s")
            Else
                DisplayStatus("")
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ComputeUTax(ByRef DetailRec As PVManager.PVDetailRecord)
        With DetailRec.Value
            ' The rate, amount and liability codes are reset before each calculation. For "N", or
            ' any flag other than "Y", "1" or "2", they stay at zero and "00000000".
            .ApdtUTrate = 0
            .ApdtUAmount = 0
            .ApdtUOb2 = "00000000"      'Default UT Liab So/Ob
            .ApdtUOb4 = "00000000"

            If (.ApdtUFlag <> "N") Then
                ' The district default rate is fetched for every flag except "N". The "1" and "2"
                ' branch also uses it in its formula.
                Dim UseTax As Decimal = GlobalServerCalls.GetDefaultTaxRate_PXENCM(EntryPoint._MySocketProxy, TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo)

                If (.ApdtUFlag = "Y") Then
                    Dim dbUseTaxRate As Decimal = UseTax
                    Dim dbApAmount As Decimal = .ApdtAmount
                    ' Rate is a percentage: a rate of 8 on an amount of 250 gives 20.
                    Dim dbUseTaxAmount As Decimal = (dbUseTaxRate * dbApAmount) / 100

                    .ApdtUTrate = dbUseTaxRate
                    .ApdtUAmount = dbUseTaxAmount

                    ' If reading the option record fails, the liability codes keep their
                    ' "00000000" defaults.
                    Dim myRec As GlobalServerCalls.CSSFOptionRecord = GlobalServerCalls.GetCSSFOptionRecord(EntryPoint._MySocketProxy)
                    Try
                        .ApdtUOb4 = myRec.Value.UtLiabOb
                        .ApdtUOb2 = myRec.Value.UtLiabSo
                    Catch ex As Exception
                    End Try
                ElseIf (.ApdtUFlag = "1" OrElse .ApdtUFlag = "2") Then
                    ' Starts from a zero rate with the option record's codes; a nonzero vendor
                    ' rate in slot 0 (flag "1") or slot 1 (flag "2") replaces both the rate and
                    ' the codes.
                    .ApdtUTrate = 0.0
                    Dim mycssfrec As GlobalServerCalls.CSSFOptionRecord = GlobalServerCalls.GetCSSFOptionRecord(EntryPoint._MySocketProxy)
                    Try
                        .ApdtUOb4 = mycssfrec.Value.UtLiabOb
                        .ApdtUOb2 = mycssfrec.Value.UtLiabSo
                    Catch ex As Exception
                    End Try
                    If (Not CurrVendorRecord Is Nothing) Then
                        If (.ApdtUFlag = "1" And CurrVendorRecord.Value.UTaxRate(0) <> 0) Then
                            .ApdtUTrate = CurrVendorRecord.Value.UTaxRate(0)
                            .ApdtUOb4 = CurrVendorRecord.Value.UTOb1
                            .ApdtUOb2 = CurrVendorRecord.Value.UTSo1
                        ElseIf (.ApdtUFlag = "2" And CurrVendorRecord.Value.UTaxRate(1) <> 0) Then
                            .ApdtUTrate = CurrVendorRecord.Value.UTaxRate(1)
                            .ApdtUOb4 = CurrVendorRecord.Value.UTOb2
                            .ApdtUOb2 = CurrVendorRecord.Value.UTSo2
                        End If
                    End If

                    Dim dbUseTaxRate As Decimal = .ApdtUTrate
                    Dim dbApAmount As Decimal = .ApdtAmount

                    Dim dbUseTaxAmount As Decimal
                    ' With the switch on, the plain percentage is used. Otherwise the amount is
                    ' treated as already including the difference between the district rate and
                    ' this rate.
                    If (UserSecurityManager.USERSEC_APYUTX.APYUTXSwitch) Then
                        dbUseTaxAmount = (dbUseTaxRate * dbApAmount) / 100
                        .ApdtUAmount = dbUseTaxAmount
                    Else
                        ' Example: district rate 8, vendor rate 5, amount 103 gives 103 / (1 +
                        ' 3/100) = 100, then 100 × 5/100 = 5. A zero rate gives zero either way.
                        dbUseTaxAmount = ((dbUseTaxRate / 100) * (dbApAmount / (1 + ((UseTax - dbUseTaxRate) / 100))))
                        .ApdtUAmount = dbUseTaxAmount
                    End If
                End If
            End If
        End With


    End Sub

    Private Function IsAddModeAllowed(ByVal PVRec As PVManager.PVRecord) As Boolean

        ' Adding needs the application and node to be writable and the user to hold add rights; if
        ' any one is missing, the tooltip explains why and False is returned.
        If (Not (_ApplicationWritable And _NodeWritable And UserSecurityManager.USERSEC_PVPYMT.CanAdd)) Then
            tsbAdd.ToolTipText = "Can't add Pay Voucher because you don't have appropriate rights."
            Return False
        End If

        ' The default tooltip is restored, so an earlier denial message does not stay on the
        ' button once adding is allowed.
        tsbAdd.ToolTipText = STR_ADD

        Return True

    End Function

#End Region

End Class
