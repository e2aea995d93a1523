' Turns the form's payable voucher data into fixed-width print text and controls how the form's
' grids look. PVHeaderString builds a 93-column header from the district, the description and the
' vendor display. It then appends either a table from BuildPVTable or a centred no-records line.
' BuildPVTable copies each qgPV row into a DataTable that BuildBindPVINSPTable binds to a
' ucPVInstaprint grid, and returns the text of the ccPVLines container. SetColumnsVisible switches
' qgPV between a PO/CL layout and a payment layout, and ShowPOPayments fills the payment detail
' grid for a chosen account line. The context menu handlers act on the grid that the Opening
' handler stores in _contextgrid, so each handler first checks that it is set.
#Region " Option Statements "

Option Explicit On
Option Strict On

#End Region

#Region " Imports Statements "

Imports System.ComponentModel
Imports TELTANORSystem.Databases
Imports QSSNET.POReqLookup
Imports TELTANORSystem.GUI

#End Region

Partial Public Class frmAPTMNT
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region "Add Code Below"

#Region " Constants "


    ''' <summary>
    ''' FLDI_STATUS is 15 and serves as a width in two places: the 15-space indent before the vendor
    ''' heading in PVHeaderString, and the 15 pixels of panel height added per grid row in
    ''' BuildPVTable.
    ''' </summary>
    Const FLDI_STATUS As Integer = 15
#End Region


#Region " Classlevel Declarations "
    'Constants
    Const FLDN_PAYMENT As String = "Payment"
    ''' <summary>
    ''' STR_Amount is the DataTable column key in BuildBindPVINSPTable and BuildPVTable and the qgPV
    ''' payment header in PO and CL modes, so changing it renames both.
    ''' </summary>
    Const STR_Amount As String = "Amount"

    'Private Variables

#End Region

    ''' <summary>
    ''' Returns the whole print header as one string in which each part ends with a line break, and
    ''' every position assumes a 93-character line. Any exception during layout makes it return an
    ''' empty string rather than a partial header.
    ''' </summary>
    Private Function PVHeaderString() As String
        Dim strBuild As New Text.StringBuilder
        Dim strTitle As New Text.StringBuilder
        Dim intPad As Integer = 0
        Dim strPad As String = ""

        Try
            'Title Portion
            strTitle.Append("District: ")
            strTitle.Append(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo)
            ' "Payable Information" is 19 characters, so (93 - 19) / 2 = 37 is its centred start
            ' column, and the pad fills from the end of the district text up to column 37. With
            ' "District: " (10 characters) and a three-character district number, the pad is 37 -
            ' 13 = 24. If the district text runs past column 37, the pad is negative, PadRight
            ' throws and the Catch returns "".
            intPad = CInt((93 - "Payable Information".Length) / 2) - strTitle.ToString.Length
            strPad = strPad.PadRight(intPad, CChar(" "))
            strTitle.Append(strPad)
            strTitle.Append("Payable Information")
            intPad = 0
            strPad = ""
            ' This right-aligns "TELTANOR/OASIS" (14 characters) so it ends at column 93. After
            ' the centred title ends at column 56, the pad is 93 - 56 - 14 = 23.
            intPad = 93 - strTitle.ToString.Length - "TELTANOR/OASIS".Length
            strPad = strPad.PadRight(intPad, CChar(" "))
            strTitle.Append(strPad)
            strTitle.Append("TELTANOR/OASIS")
            intPad = 0
            strPad = ""
            ' The title line is followed by one blank line.
            strBuild.AppendLine(strTitle.ToString)
            strBuild.AppendLine()

            'Description
            strTitle = New Text.StringBuilder
            ' The leading AppendLine puts a blank line before the description.
            strTitle.AppendLine()
            strTitle.Append("Description: ")
            strTitle.Append(qtbDescription.Text)
            intPad = 69 - strTitle.ToString.Length
            strBuild.AppendLine(strTitle.ToString)

            'Vendor Number and Address
            strTitle = New Text.StringBuilder
            ' The vendor line also starts after a blank line. It reads "number/address withhold",
            ' or "number withhold" with no slash when the address is blank.
            strTitle.AppendLine()
            strTitle.Append("Vendor No/Address: ")
            If TELTANORSystem.TELTANORNetBase.CoreRoutines.BlankStringValue(UcVendorDisplay1.VendorAddress) Then
                strTitle.Append(UcVendorDisplay1.VendorNumber & " " & UcVendorDisplay1.qlWithhold.Text)
            Else
                strTitle.Append(UcVendorDisplay1.VendorNumber & "/" & UcVendorDisplay1.VendorAddress & " " & UcVendorDisplay1.qlWithhold.Text)
            End If
            strBuild.AppendLine(strTitle.ToString)
            ' Appending a fresh, empty builder adds a blank line, and the next pair does the same,
            ' so two blank lines separate the vendor number from the name block.
            strTitle = New Text.StringBuilder
            strBuild.AppendLine(strTitle.ToString)

            'Vendor Name And Address
            strTitle = New Text.StringBuilder
            strBuild.AppendLine(strTitle.ToString)
            strTitle = New Text.StringBuilder
            Dim saVendorName() As String = Split(UcVendorDisplay1.VendorName, vbCrLf)
            Dim saVendorRemitName() As String = Split(UcVendorDisplay1.VendorRemitName, vbCrLf)
            ' The heading starts at column 15. "Vendor name/address" is 19 characters, so the
            ' 20-space gap puts "Remit name/address" at column 54.
            strPad = Space(FLDI_STATUS)
            strTitle.Append(strPad)
            strTitle.Append("Vendor name/address")
            strPad = Space(20)
            strTitle.Append(strPad)
            strTitle.Append("Remit name/address")
            strBuild.AppendLine(strTitle.ToString)
            strTitle = New Text.StringBuilder
            ' Each name row puts the vendor line at column 8, with the remit line after it.
            strPad = Space(8)
            strTitle.Append(strPad)
            strTitle.Append(saVendorName(0))
            ' The vendor name starts at column 8 and the remit name at column 48, which is 8 plus
            ' a 40-character field. A vendor line longer than 40 characters gets no padding, so
            ' the remit name follows it directly.
            intPad = Math.Max(0, 40 - saVendorName(0).Length)
            strPad = Space(intPad)
            strTitle.Append(strPad)
            strTitle.Append(saVendorRemitName(0))
            strBuild.AppendLine(strTitle.ToString)
            strTitle = New Text.StringBuilder
            If UBound(saVendorName) >= 1 Then
                strPad = Space(8)
                strTitle.Append(strPad)
                strTitle.Append(saVendorName(1))
            End If
            If UBound(saVendorRemitName) >= 1 Then
                If UBound(saVendorName) >= 1 Then
                    intPad = Math.Max(0, 40 - saVendorName(1).Length)
                Else
                    ' With no vendor line at this index the builder is still empty, so 48 spaces
                    ' put the remit line at the same column 48 it has when a vendor line is
                    ' present.
                    intPad = 48
                End If
                strPad = Space(intPad)
                strTitle.Append(strPad)
                strTitle.Append(saVendorRemitName(1))
            End If
            strBuild.AppendLine(strTitle.ToString)
            strTitle = New Text.StringBuilder
            If UBound(saVendorName) >= 2 Then
                strPad = Space(8)
                strTitle.Append(strPad)
                strTitle.Append(saVendorName(2))
            End If
            If UBound(saVendorRemitName) >= 2 Then
                If UBound(saVendorName) >= 2 Then
                    intPad = Math.Max(0, 40 - saVendorName(2).Length)
                Else
                    intPad = 48
                End If
                strPad = Space(intPad)
                strTitle.Append(strPad)
                strTitle.Append(saVendorRemitName(2))
            End If
            strBuild.AppendLine(strTitle.ToString)
            strTitle = New Text.StringBuilder
            If UBound(saVendorName) >= 3 Then
                strPad = Space(8)
                strTitle.Append(strPad)
                strTitle.Append(saVendorName(3))
            End If
            If UBound(saVendorRemitName) >= 3 Then
                If UBound(saVendorName) >= 3 Then
                    intPad = Math.Max(0, 40 - saVendorName(3).Length)
                Else
                    intPad = 48
                End If
                strPad = Space(intPad)
                strTitle.Append(strPad)
                strTitle.Append(saVendorRemitName(3))
            End If
            strBuild.AppendLine(strTitle.ToString)
            strTitle = New Text.StringBuilder
            If UBound(saVendorName) >= 4 Then
                strPad = Space(8)
                strTitle.Append(strPad)
                strTitle.Append(saVendorName(4))
            End If
            If UBound(saVendorRemitName) >= 4 Then
                If UBound(saVendorName) >= 4 Then
                    intPad = Math.Max(0, 40 - saVendorName(4).Length)
                Else
                    intPad = 48
                End If
                strPad = Space(intPad)
                strTitle.Append(strPad)
                strTitle.Append(saVendorRemitName(4))
            End If
            strBuild.AppendLine(strTitle.ToString)
            ' A rule of 93 underscores closes the header above the table.
            strBuild.AppendLine("".PadRight(93, CChar("_")))

            strTitle = New Text.StringBuilder
            ' Only the account class of the first qgPV row decides whether the table is printed; a
            ' blank value there prints the message instead.
            If Not TELTANORSystem.TELTANORNetBase.CoreRoutines.BlankStringValue((qgPV.GetCellValue(FLDI_ACCT_CLASS, 0)).ToString) Then
                strTitle.Append(BuildPVTable())
            Else
                ' The message is 25 characters, so 46.5 - 12.5 = 34 spaces centre it on the
                ' 93-column line, where it spans columns 34 to 58.
                intPad = CInt(46.5 - "***No Payables Records***".Length / 2)
                strPad = Space(intPad)
                strTitle.Append(strPad)
                strTitle.Append("***No Payables Records***")
            End If
            strBuild.AppendLine(strTitle.ToString)

        Catch ex As Exception
            Return ""
        End Try

        Return strBuild.ToString
    End Function

    ''' <summary>
    ''' Builds the table part of the print by filling a new ucPVInstaprint grid from qgPV, then
    ''' returns the text of the shared ccPVLines container. The DataTable ends with one more row
    ''' than qgPV: a trailing empty row that gets extra spacing.
    ''' </summary>
    Private Function BuildPVTable() As String
        Dim PVTable As ucPVInstaprint = New ucPVInstaprint
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim f As New Drawing.Font("Courier New", 8)

        PVTable.grdPVInstaprint.ClearGrid()
        ' Call proc to bind Check Line Table
        BuildBindPVINSPTable(PVTable.grdPVInstaprint, dt)
        ' Each qgPV row becomes one DataTable row. The account column key is chosen by the same
        ' TnxType test used in BuildBindPVINSPTable, so the two must change together or the
        ' assignment fails.
        For i As Integer = 0 To qgPV.RowCount - 1
            ' Create new rows on each pass & set their values
            dr = dt.NewRow()
            ' An exception on any cell is swallowed and the row is still added with whatever
            ' values were set before the failure, so one bad row does not stop the print.
            Try
                If TnxType = "CL" Then
                    dr(MyDistrict.AcctTitle.Trim()) = (qgPV.GetCellValue(FLDI_ACCT_CLASS, i)).ToString
                Else
                    dr(objDistrict.AcctTitle.Trim()) = (qgPV.GetCellValue(FLDI_ACCT_CLASS, i)).ToString
                End If
                ' Amount is stored as text already formatted with the #,##0.00 pattern, because
                ' every DataTable column is a String.
                dr(STR_Amount) = FormatNumericString((qgPV.GetCellValue(FLDI_PAYMENT, i)).ToString, "#,##0.00")
                dr("Status") = (qgPV.GetCellValue(FLDI_DESCRIPTION, i)).ToString
            Catch ex As Exception
            End Try

            ' Add new row to datatable
            dt.Rows.Add(dr)
        Next
        ' This extra empty row is the one that the spacing and colour settings below refer to.
        dr = dt.NewRow()
        dt.Rows.Add(dr)

        ' Add new Dictionary to hold rows w/ spaces between Designated rows
        Dim PVINSPTablerowsWithSpace As New Dictionary(Of Integer, Integer)
        ' Add new Dictionary to hold backcolor foecolor for Designated rows.
        Dim dRowWithColors As New Dictionary(Of Integer, Drawing.Color)
        ' Add new Dictionary to hold fonts for Designated rows.
        Dim dRowWithFonts As New Dictionary(Of Integer, Drawing.Font)
        ' Add font object used as a default font for grid rows and cells.
        Dim boldFont As New Drawing.Font("Courier New", 8, Drawing.FontStyle.Bold)

        ' Add row spacing for the Grids last Row.
        PVINSPTablerowsWithSpace(PVTable.grdPVInstaprint.Rows.Count - 1) = 3
        ' Set font color for the row in question
        dRowWithColors(PVTable.grdPVInstaprint.Rows.Count - 1) = Drawing.Color.Black

        'Assign Rows with Spaces to the Reports public ReowsWithSpace Property 
        PVTable.SetRowHeights(PVINSPTablerowsWithSpace)
        'Assign RowssWithColor to the Reports public ReowsWithColors Property 
        PVTable.SetRowColors(dRowWithColors)

        ' Set Header font for TELTANORGridNET control.
        PVTable.grdPVInstaprint.HeaderFont = f

        ' Set Column Alignment for TELTANORGridNET control.
        PVTable.grdPVInstaprint.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' Set Column 0 properties for the TELTANORGridNET control.
        PVTable.grdPVInstaprint.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        PVTable.grdPVInstaprint.Columns(0).DefaultCellStyle.Font = f
        ' The column widths are 300, 100 and 300 for account, Amount and Status.
        PVTable.grdPVInstaprint.Columns(0).Width = 300

        ' Set Column 1 properties for the TELTANORGridNET control.
        PVTable.grdPVInstaprint.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        PVTable.grdPVInstaprint.Columns(1).DefaultCellStyle.Font = f
        PVTable.grdPVInstaprint.Columns(1).DefaultCellStyle.Format = "N"
        PVTable.grdPVInstaprint.Columns(1).Width = 100
        ' Set Column 2 properties for the TELTANORGridNET control.
        PVTable.grdPVInstaprint.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        PVTable.grdPVInstaprint.Columns(2).DefaultCellStyle.Font = f
        PVTable.grdPVInstaprint.Columns(2).HeaderText = "Status"
        PVTable.grdPVInstaprint.Columns(2).Width = 300

        ' Set ucPVInstaprint Print panels Width 
        PVTable.Width = 10000

        ' Set ucPVInstaprint Print panels Height.
        PVTable.Height = PVTable.Height + (FLDI_STATUS * PVTable.grdPVInstaprint.Rows.Count)

        ' For setup
        PVTable.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        PVTable.BackColor = Drawing.Color.FromArgb(221, 232, 232)

        ' Clear MAIN Instaprint Container, add the Instaprint Panel and return the container as a string.
        ccPVLines.Clear()
        ccPVLines.AddRow(PVTable)
        ccPVLines.BackColor = System.Drawing.Color.FromArgb(184, 177, 163)
        boldFont.Dispose()
        Return ccPVLines.ToString()
    End Function

    ''' <summary>
    ''' Rebuilds dt from scratch with three String columns (account title, Amount, Status) and binds
    ''' it to gGrid as a read-only grid with full-row selection. The account column's name comes
    ''' from MyDistrict for CL transactions and from objDistrict otherwise.
    ''' </summary>
    Private Sub BuildBindPVINSPTable(ByRef gGrid As TELTANORSystem.GUI.Controls.TELTANORGridNET, ByRef dt As DataTable)
        dt.Clear()
        dt.Columns.Clear()
        gGrid.ClearGrid()

        With dt
            If TnxType = "CL" Then
                .Columns.Add(MyDistrict.AcctTitle.Trim(), System.Type.GetType("System.String"))
            Else
                .Columns.Add(objDistrict.AcctTitle.Trim(), System.Type.GetType("System.String"))
            End If
            .Columns.Add(STR_Amount, System.Type.GetType("System.String"))
            .Columns.Add("Status", System.Type.GetType("System.String"))
        End With

        ' Binding happens only after the columns exist, so the grid builds its columns from them;
        ' BuildPVTable's Columns(0) to Columns(2) rely on this order.
        gGrid.DataSource = dt
        gGrid.AllowAddNew = False
        gGrid.AllowUserToOrderColumns = True
        gGrid.AllowUserToResizeColumns = True
        gGrid.AllowUserToResizeRows = True
        gGrid.AllowUserToAddRows = False
        gGrid.AllowUserToDeleteRows = False
        gGrid.BackgroundColor = Me.BackColor
        gGrid.RowHeadersVisible = False
        gGrid.Editable = False
        gGrid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
    End Sub


    ''' <summary>
    ''' PO and CL produce the same layout, and PO is tested first. When both are False, qgPV shows
    ''' the payment columns and Panel2 of SplitContainer2 is collapsed. colPayRecStat on the detail
    ''' grid, and the overdrawn, remaining balance and fund status columns, are hidden in every
    ''' mode.
    ''' </summary>
    Private Sub SetColumnsVisible(ByVal PO As Boolean, ByVal CL As Boolean)
        qgPOPaymentDetail.Columns("colPayRecStat").Visible = False
        With qgPV
            .Columns("colAcctLookup").Visible = True
            .Columns("colAcctNumber").Visible = True
            .Columns("colPayment").Visible = True
            .Columns("colOverdrawnAmt").Visible = False
            .Columns("colRemainBal").Visible = False
            .Columns("colFundStatus").Visible = False
            If PO Then
                .Columns("colPayment").HeaderText = STR_Amount
                .Columns("colDescription").Visible = False
                .Columns("colUseTax").Visible = False
                .Columns("col1099").Visible = False
                .Columns("colDiscount").Visible = False
                .Columns("colNetPayment").Visible = False
                .Columns("colBdgBal").Visible = False
                .Columns("colOriginalAmount").Visible = True
                .Columns("colOverrideFlag").Visible = True
                .Columns("colPOAcctLine").Visible = True
                .Columns("colStatus").Visible = True
                SplitContainer2.Panel2Collapsed = False
            ElseIf CL Then
                .Columns("colPayment").HeaderText = STR_Amount
                .Columns("colDescription").Visible = False
                .Columns("colUseTax").Visible = False
                .Columns("col1099").Visible = False
                .Columns("colDiscount").Visible = False
                .Columns("colNetPayment").Visible = False
                .Columns("colBdgBal").Visible = False
                .Columns("colOriginalAmount").Visible = True
                .Columns("colOverrideFlag").Visible = True
                .Columns("colPOAcctLine").Visible = True
                .Columns("colStatus").Visible = True
                SplitContainer2.Panel2Collapsed = False
            Else
                ' In the payment layout the header reverts to "Payment" and the tax, 1099,
                ' discount, net and budget columns return, while the PO line, original amount,
                ' override and status columns are hidden.
                .Columns("colPayment").HeaderText = FLDN_PAYMENT
                .Columns("colDescription").Visible = True
                .Columns("colUseTax").Visible = True
                .Columns("col1099").Visible = True
                .Columns("colDiscount").Visible = True
                .Columns("colNetPayment").Visible = True
                .Columns("colBdgBal").Visible = True
                .Columns("colOriginalAmount").Visible = False
                .Columns("colOverrideFlag").Visible = False
                .Columns("colPOAcctLine").Visible = False
                .Columns("colStatus").Visible = False
                SplitContainer2.Panel2Collapsed = True
            End If
        End With
    End Sub


    ''' <summary>
    ''' Loads the payments for the account line in the given qgPV row into qgPOPaymentDetail.
    ''' Nothing happens for an empty grid, a negative index or a colPOAcctLine value of Nothing.
    ''' </summary>
    Friend Sub ShowPOPayments(ByVal RowIndex As Integer)
        Dim strPVKey As String
        Dim objPO As PurchaseOrderInfo

        If qgPV.RowCount > 0 AndAlso RowIndex >= 0 Then
            If qgPV.GetCellValue(qgPV.Columns("colPOAcctLine").Index, RowIndex) IsNot Nothing Then
                ' Any failure in the lookup clears the detail grid and is shown in the status message.
                Try

                    objPO = PurchaseOrderRecord
                    ' The search key joins, with no separators: the user's district, _CurrFY2, the
                    ' transaction number passed through GetFixedLengthString with length 6 and
                    ' fill character 0, and the row's PO account line value.
                    strPVKey = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo & _CurrFY2 & TELTANORSystem.TELTANORNetBase.CoreRoutines.GetFixedLengthString(qtbTNXNo.Text, 6, "0"c, False) & _
                                                qgPV.GetCellValue(qgPV.Columns("colPOAcctLine").Index, RowIndex).ToString
                    objPO._DontUseForm = True
                    objPO.SearchPOPayment(_MySocketProxy, strPVKey)

                    If objPO.POPaymentAsDataset.Tables.Count > 0 Then
                        ' The detail grid binds to the dataset's Table1 through
                        ' _POPaymentsDetailBindingSource.
                        _POPaymentsDetailBindingSource.DataSource = objPO.POPaymentAsDataset
                        _POPaymentsDetailBindingSource.DataMember = "Table1"
                        qgPOPaymentDetail.DataSource = _POPaymentsDetailBindingSource

                        If qgPOPaymentDetail.RowCount > 0 Then
                            DisplayStatus("")
                            ' When the call does not come from the detail grid's RowEnter, the
                            ' previously selected payment row is selected again and the RowEnter
                            ' handler is called directly so that dependent controls follow it. The
                            ' range check keeps out a stale index from a longer list.
                            If _ShowPOPaymentsCalledFromRowEnter = False AndAlso _currPaymentRow >= 0 AndAlso _currPaymentRow < qgPOPaymentDetail.RowCount Then
                                qgPOPaymentDetail.GoToRow(_currPaymentRow)
                                qgPOPaymentDetail_RowEnter(Nothing, New System.Windows.Forms.DataGridViewCellEventArgs(0, _currPaymentRow))
                            End If
                        Else
                            'No Payment
                            DisplayStatus("Account line has no payments")
                            ' With no payments, the remembered row becomes -1 and SetEnabled(-1)
                            ' is called; the same happens when the search returns no tables.
                            _currPaymentRow = -1
                            SetEnabled(-1)
                        End If

                    Else
                        'No Record
                        DisplayStatus("Account line has no payments")
                        _currPaymentRow = -1
                        SetEnabled(-1)
                    End If

                    objPO = Nothing

                    ' The dirty flag is cleared after loading so that rebinding the grid is not
                    ' taken as an edit.
                    ClearDirtyFlag()

                Catch ex As Exception
                    qgPOPaymentDetail.DataSource = Nothing
                    DisplayStatus("Unable to load account line payments: " & ex.Message)
                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets the checkbox and its label together, so the label's text and colour always match the
    ''' check state set here.
    ''' </summary>
    Private Sub CheckTheHoldBox(ByVal Checked As Boolean)
        'Set Holdf flag to checked and change Hold Color Label //Red for Hold, Green for Not Held
        If Checked = True Then
            qcbHoldFlag.CheckState = CheckState.Checked
            qlHoldFlag.BackColor = System.Drawing.Color.OrangeRed
            qlHoldFlag.Text = "On Hold"
        Else
            qcbHoldFlag.CheckState = CheckState.Unchecked
            qlHoldFlag.BackColor = System.Drawing.Color.SpringGreen
            qlHoldFlag.Text = "Not Held"
        End If
    End Sub

    Private Sub UcVendorDisplay1__Message(ByVal Msg As String) Handles UcVendorDisplay1._Message
        ' Empty messages are ignored so they do not overwrite the current status text.
        If Msg <> "" Then
            DisplayStatus(Msg)
        End If
    End Sub

    ''' <summary>
    ''' The remaining vendor display events are handled with no action.
    ''' </summary>
    Private Sub UcVendorDisplay1__VendorAddressChanged(ByVal VendorAddress As String) Handles UcVendorDisplay1._VendorAddressChanged
    End Sub

    Private Sub UcVendorDisplay1__VendorLookupFinished() Handles UcVendorDisplay1._VendorLookupFinished
    End Sub

    Private Sub UcVendorDisplay1__VendorLookupStarted() Handles UcVendorDisplay1._VendorLookupStarted
    End Sub

    Private Sub UcVendorDisplay1__VendorNumberChanged(ByVal VendorNumber As String, ByVal vendorType As String) Handles UcVendorDisplay1._VendorNumberChanged
    End Sub

#End Region

#Region " Classlevel Declarations "
#End Region

#Region " Context Menu Event Handlers "

    ''' <summary>
    ''' Resets each column's DisplayIndex to its position in the Columns collection, which undoes
    ''' any reordering by the user. Layout is suspended during the loop, and errors are ignored.
    ''' </summary>
    Private Sub mnuDefaultColumnOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefaultColumnOrder.Click
        Try
            If _contextgrid Is Nothing Then Exit Sub
            With _contextgrid
                .SuspendLayout()
                For idx As Integer = 0 To _contextgrid.ColumnCount - 1
                    _contextgrid.Columns(idx).DisplayIndex = idx
                Next
                .ResumeLayout()
            End With
        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Sets each column to the width DefaultColumnWidth returns for its name; errors are ignored.
    ''' </summary>
    Private Sub mnuDefaultColumnWidths_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefaultColumnWidths.Click
        Try
            If _contextgrid Is Nothing Then Exit Sub
            With _contextgrid
                .SuspendLayout()
                For Each col As DataGridViewColumn In .Columns

                    col.Width = DefaultColumnWidth(_contextgrid, col.Name)
                Next
                .ResumeLayout()
            End With
        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Resets rows to the grid's RowHeight, sets the header height to RowHeight + 3 and sizes
    ''' column widths to all cell content. For qgPV it then replaces the autosized colAcctNumber
    ''' width with the one GetGridColumnHeaderTextWidth returns.
    ''' </summary>
    Private Sub mnuAutoSizeColumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoSizeColumns.Click
        If _contextgrid Is Nothing Then Exit Sub
        With _contextgrid
            Try
                For Each row As DataGridViewRow In _contextgrid.Rows
                    row.Height = .RowHeight
                Next
                ' The header height can only be set by hand while the size mode allows it, so the
                ' mode moves to EnableResizing before ColumnHeadersHeight is set and back to
                ' AutoSize afterwards.
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
                .ColumnHeadersHeight = .RowHeight + 3
                .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)

                If .Name = Me.qgPV.Name AndAlso .Columns("colAcctNumber") IsNot Nothing Then
                    Dim colIndex As Integer = .Columns("colAcctNumber").Index
                    Dim fnt As Font = .Columns(colIndex).InheritedStyle.Font
                    Dim newWidth As Integer = GetGridColumnHeaderTextWidth(qgPV, "", colIndex, fnt, 3, "X"c)
                    If .Columns("colAcctNumber").Width <> newWidth Then
                        .Columns("colAcctNumber").Width = newWidth
                    End If
                End If

                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            Catch ex As Exception
                'do nothing
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Autosizes only the current cell's column, and does nothing without a current cell. On qgPV,
    ''' colAcctNumber takes the GetGridColumnHeaderTextWidth width instead of its content width and
    ''' returns before the autosize.
    ''' </summary>
    Private Sub mnuAutoSizeColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoSizeColumn.Click
        If _contextgrid Is Nothing Then Exit Sub
        With _contextgrid
            If .CurrentCell Is Nothing Then Exit Sub
            Try
                If .Name = Me.qgPV.Name AndAlso .CurrentCell.OwningColumn.Name = "colAcctNumber" Then
                    Dim colIndex As Integer = .Columns("colAcctNumber").Index
                    Dim fnt As Font = .Columns(colIndex).InheritedStyle.Font
                    Dim newWidth As Integer = GetGridColumnHeaderTextWidth(qgPV, "", colIndex, fnt, 3, "X"c)
                    If .Columns(colIndex).Width <> newWidth Then
                        .Columns(colIndex).Width = newWidth
                    End If
                    Exit Sub
                End If
                .AutoResizeColumn(.CurrentCell.ColumnIndex, DataGridViewAutoSizeColumnMode.AllCells)
            Catch ex As Exception
                'do nothing
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Sizes every row to fit all its cells; errors are ignored.
    ''' </summary>
    Private Sub mnuAutoSizeRows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoSizeRows.Click
        If _contextgrid Is Nothing Then Exit Sub
        With _contextgrid
            Try
                .AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
            Catch ex As Exception
                'do nothing
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Sizes only the current row, and only when one exists.
    ''' </summary>
    Private Sub mnuAutoSizeSelectedRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoSizeSelectedRow.Click
        If _contextgrid Is Nothing Then Exit Sub
        With _contextgrid
            Try
                If .CurrentRow Is Nothing OrElse .CurrentRow.Index < 0 Then Exit Sub
                .AutoResizeRow(.CurrentRow.Index, DataGridViewAutoSizeRowMode.AllCells)
            Catch ex As Exception
                'do nothing
            End Try
        End With
    End Sub

    ''' <summary>
    ''' The grid is cleared first so a menu opened elsewhere cannot act on a previous grid. The menu
    ''' opens only over a TELTANORGridNET.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        _contextgrid = Nothing
        Dim cms As ContextMenuStrip = TryCast(sender, ContextMenuStrip)
        If cms Is Nothing Then
            e.Cancel = True
            Exit Sub
        End If

        ' SourceControl is the control the menu was opened over; any control that is not a
        ' TELTANORGridNET cancels the menu.
        Dim qg As TELTANORSystem.GUI.Controls.TELTANORGridNET = TryCast(cms.SourceControl, TELTANORSystem.GUI.Controls.TELTANORGridNET)
        If qg Is Nothing Then
            e.Cancel = True
            Exit Sub
        End If

        _contextgrid = qg
    End Sub
#End Region

End Class
