' Builds the InstaPrint text report for the liability form, runs its duplicate checks, and wires
' up its status strips. cmdInstaprint asks InspectDetailString for the report text. That text
' comes from PVHeaderString, which lays out fixed-width lines on a 93-column page from the form's
' controls and then adds the detail grid, rendered through BuildPVTable into ccPVLines. Before a
' save, CancelSaveBecauseDuplicateInvoice checks the liability number in add mode through
' checkForDuplicateNum, then checks the vendor plus description through checkForDuplicateInvoice;
' both set the shared booDuplicateInvoice flag. SetUpStatusStrips creates the shared _SSManager
' and hooks up the message panel, whose click, right-click menu, Clear and Copy handlers all read
' its current status message.
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass

Partial Public Class frmLBInfo
    Inherits System.Windows.Forms.Form

    ' FB-344
    Private Function CancelSaveBecauseDuplicateInvoice() As Boolean
        ' Returns True when the save must stop. In add mode a taken liability number ends the
        ' check at once. In other modes the stored header vendor VE and invoice values are read
        ' for the invoice check; in add mode they stay empty.
        Dim strFunc As String = "LBPYMT"
        Dim strTnxType As String = "Liability"
        Dim strVendorNumber As String = CurrVendorRecord.Value.No
        Dim strDescription As String = qtbDescription.Text.Trim
        Dim strHeaderVendorInvoice As String = ""
        Dim strHeaderVendorVE As String = ""
        Dim strMsg As String = ""

        If Me.Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.dfmAdd Then
            If Me.checkForDuplicateNum Then
                Me.DisplayStatus(strTnxType & " #" & String.Format("{0:000000}", Me.qtbPayvoucher.Text) & " already exists")
                Return True
            End If
        Else
            ' NOTE: Encumbrance PVs do not have a _PVHeaderData obect in the LIHEADER table
            If Not _originalLBData._PVHeaderData.PVHeader.AphdViVe Is Nothing Then
                strHeaderVendorVE = _originalLBData._PVHeaderData.PVHeader.AphdViVe
            End If
            If Not _originalLBData._PVHeaderData.PVHeader.AphdViInv Is Nothing Then
                strHeaderVendorInvoice = _originalLBData._PVHeaderData.PVHeader.AphdViInv
            End If
        End If

        ' Reset here so the flag reflects only the invoice check below; in add mode
        ' checkForDuplicateNum has already set it False when the number is free.
        booDuplicateInvoice = False
        ' The invoice check runs only for a numeric vendor number and a non-blank description;
        ' otherwise the method returns False and the save goes on. On a hit, the message the check
        ' wrote into strMsg is shown and focus moves to the description so it can be edited.
        If IsNumeric(strVendorNumber) AndAlso strDescription <> "" _
            AndAlso checkForDuplicateInvoice(strFunc, strVendorNumber, strDescription, strHeaderVendorVE, strHeaderVendorInvoice, strMsg, True) Then
            booDuplicateInvoice = True
            DisplayStatus(strMsg)
            Me.qtbDescription.Focus()
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' The output folder defaults to an InstaPrintData folder under the application's startup path
    ''' when none is set. Earlier text is cleared first, so repeated prints don't pile up, and the
    ''' whole report goes in as a single line at position 0.
    ''' </summary>
    Private Sub cmdInstaprint()
        If inpMain.FileSaveLocation Is Nothing OrElse inpMain.FileSaveLocation.Trim = "" Then
            inpMain.FileSaveLocation = System.Windows.Forms.Application.StartupPath & "\InstaPrintData\"
        End If
        inpMain.ClearText()
        inpMain.AddLine(InspectDetailString, 0)
        inpMain.ShowInstaPrint(False)
    End Sub

    ''' <summary>
    ''' Returns True when the typed liability number already exists on the server, and copies the
    ''' result into booDuplicateInvoice. With autonumbering on, no server call is made and the
    ''' result is False.
    ''' </summary>
    Private Function checkForDuplicateNum() As Boolean

        If _AutonumberOn Then
            booDuplicateInvoice = False
            Return booDuplicateInvoice
        End If

        Dim booDoesNotExist As Boolean
        Dim strError As String = ""
        ' Padded to six digits before the lookup, so "42" is checked as "000042".
        Dim strPayvoucher As String = Me.qtbPayvoucher.Text.PadLeft(6, "0"c)
        booDoesNotExist = GlobalServerCalls.CheckTNXDoesNotExist(EntryPoint._MySocketProxy, "LB", strPayvoucher, strError, "", "")

        ' CheckTNXDoesNotExist answers True when the number is free, hence the negation.
        booDuplicateInvoice = Not booDoesNotExist
        Return booDuplicateInvoice
    End Function

    ''' <summary>
    ''' The report body is just the header block, which already ends with the detail table or its
    ''' placeholder.
    ''' </summary>
    Private Function InspectDetailString() As String
        Dim sbReturnValue As New System.Text.StringBuilder

        'Build out the header 
        sbReturnValue.Append(PVHeaderString())
        Return sbReturnValue.ToString
    End Function

    ''' <summary>
    ''' Builds the report as fixed-width text on a 93-column page. A field longer than its column
    ''' gives a negative padding count, which raises an exception; the Catch then makes the whole
    ''' method return an empty string.
    ''' </summary>
    Private Function PVHeaderString() As String

        Dim sbReturnValue As New System.Text.StringBuilder
        Dim sbLine As New System.Text.StringBuilder
        Dim intNumSpaces As Integer = 0
        Dim strSpaceString As String = ""
        Dim i As Integer = 0

        Try
            'Build the Liability Info Line
            sbLine.Append("District: ")
            sbLine.Append(UserDiNo)
            ' Centers the title. (93 - 21) / 2 = 36 is the title's start column, and what is
            ' already on the line is subtracted from it. With district "12", "District: 12" is 12
            ' chars, so 24 spaces are added.
            intNumSpaces = CInt((93 - "Liability Information".Length) / 2) - sbLine.ToString.Length
            strSpaceString = strSpaceString.PadRight(intNumSpaces, CChar(" "))
            sbLine.Append(strSpaceString)
            sbLine.Append("Liability Information")
            intNumSpaces = 0
            strSpaceString = ""

            ' Right-aligns the 14-character product tag. After the title the line is 36 + 21 = 57
            ' chars, so 93 - 57 - 14 = 22 spaces bring it to exactly 93.
            intNumSpaces = 93 - sbLine.ToString.Length - "TELTANOR/OASIS".Length
            strSpaceString = strSpaceString.PadRight(intNumSpaces, CChar(" "))
            sbLine.Append(strSpaceString)
            sbLine.Append("TELTANOR/OASIS")
            intNumSpaces = 0
            strSpaceString = ""
            sbReturnValue.AppendLine(sbLine.ToString)

            'Build Liability and Invoice Date Line
            sbLine = New System.Text.StringBuilder
            sbLine.Append("Liability: ")
            sbLine.Append(qtbPayvoucher.Text)
            sbLine.Append(" Invoice Date: ")
            sbLine.Append(qdpInvoiceDate.Text)
            sbReturnValue.AppendLine(sbLine.ToString)

            'Build the description line
            sbLine = New System.Text.StringBuilder
            sbLine.Append("Description: ")
            sbLine.Append(qtbDescription.Text)
            ' Pads the description line with trailing spaces to 69 columns.
            intNumSpaces = 69 - sbLine.ToString.Length
            strSpaceString = Space(intNumSpaces)
            sbLine.Append(strSpaceString)
            sbReturnValue.AppendLine(sbLine.ToString)

            'Build the Batch Number / Discount line
            sbLine = New System.Text.StringBuilder
            sbLine.Append("Batch Number: ")


            ' The batch text comes from whichever batch control is visible, checked in this order:
            ' the environment warning, then the text box, then the combo box.
            If lblBatchEnvironment.Visible Then
                sbLine.Append("Batch Environment Not Set")
            ElseIf qtbBatchNumber.Visible Then
                sbLine.Append(qtbBatchNumber.Text)
            Else
                sbLine.Append(qcbBatchNumber.Text)
            End If


            ' Pads so that "Discount: " starts at column 78 - 9 = 69. For "Batch Number: 123" (17
            ' chars) that is 52 spaces.
            intNumSpaces = 78 - ("Discount:".Length + sbLine.ToString.Length)
            strSpaceString = Space(intNumSpaces)
            sbLine.Append(strSpaceString)
            sbLine.Append("Discount: ")
            sbLine.Append(qtbDiscount.Text)
            sbReturnValue.AppendLine(sbLine.ToString)

            'Build the vendor number / Warrant No line
            sbLine = New System.Text.StringBuilder

            sbLine.Append("Vendor No/Address: ")
            ' Without an address, only the number and hold message are shown. Otherwise
            ' "number/address" and a space come before the hold message.
            If BlankStringValue(Me.VendorAddress) Then
                sbLine.Append(VendorNumber & UcVendorDisplay1.VendorHoldMessage)
            Else
                sbLine.Append(VendorNumber & "/" & VendorAddress & " " & UcVendorDisplay1.VendorHoldMessage)
            End If

            ' Same right-column rule as the discount line, but "Warrant No:" is 11 chars, so the
            ' label starts at column 67.
            intNumSpaces = 78 - ("Warrant No:".Length + sbLine.ToString.Length)
            strSpaceString = Space(intNumSpaces)
            sbLine.Append(strSpaceString)
            sbLine.Append("Warrant No: ")
            sbLine.Append(qcbWarrantNo.Text)
            sbReturnValue.AppendLine(sbLine.ToString)
            ' Two empty lines separate the header fields from the vendor block.
            sbLine = New System.Text.StringBuilder
            sbReturnValue.AppendLine(sbLine.ToString)

            'Add another blank line
            sbLine = New System.Text.StringBuilder
            sbReturnValue.AppendLine(sbLine.ToString)

            'Add the vendor name & remit to name line
            sbLine = New System.Text.StringBuilder
            ' Both names are multi-line texts, and each CRLF-separated line becomes one array
            ' element. Split on an empty string still yields one element, so index 0 exists.
            Dim strVendorName() As String = Split(UcVendorDisplay1.VendorName, vbCrLf)
            Dim strRemitAddress() As String = Split(UcVendorDisplay1.VendorRemitName, vbCrLf)

            ' Column headings: the vendor heading starts at column 15 and the remit heading at 15
            ' + 19 + 20 = 54.
            strSpaceString = Space(15)
            sbLine.Append(strSpaceString)
            sbLine.Append("Vendor name/address")
            strSpaceString = Space(20)
            sbLine.Append(strSpaceString)
            sbLine.Append("Remit name/address")
            sbReturnValue.AppendLine(sbLine.ToString)
            sbLine = New System.Text.StringBuilder

            strSpaceString = Space(8)
            sbLine.Append(strSpaceString)
            sbLine.Append(strVendorName(0))
            ' The remit column starts at 48, which is the 8-space indent plus a 40-char vendor
            ' column. A vendor line over 40 chars gets no padding, so the remit line follows it
            ' directly.
            intNumSpaces = Math.Max(0, 40 - strVendorName(0).Length)
            strSpaceString = Space(intNumSpaces)
            sbLine.Append(strSpaceString)
            sbLine.Append(strRemitAddress(0))
            sbReturnValue.AppendLine(sbLine.ToString)



            'Add the first lines (1 thru 4 if there is any) of the vendor name and remit to names if they exist
            sbLine = New System.Text.StringBuilder
            If strVendorName.GetUpperBound(0) >= 1 Then
                strSpaceString = Space(8)
                sbLine.Append(strSpaceString)
                sbLine.Append(strVendorName(1))
            End If

            'Add the remit address if there is one
            If strRemitAddress.GetUpperBound(0) >= 1 Then
                If strVendorName.GetUpperBound(0) >= 1 Then
                    intNumSpaces = Math.Max(0, 40 - strVendorName(1).Length)
                Else
                    intNumSpaces = 48
                End If
                strSpaceString = Space(intNumSpaces)
                sbLine.Append(strSpaceString)
                sbLine.Append(strRemitAddress(1))
            End If
            sbReturnValue.AppendLine(sbLine.ToString)

            sbLine = New System.Text.StringBuilder
            If strVendorName.GetUpperBound(0) >= 2 Then
                strSpaceString = Space(8)
                sbLine.Append(strSpaceString)
                sbLine.Append(strVendorName(2))
            End If

            If strRemitAddress.GetUpperBound(0) >= 2 Then
                If strVendorName.GetUpperBound(0) >= 2 Then
                    intNumSpaces = Math.Max(0, 40 - strVendorName(2).Length)
                Else
                    intNumSpaces = 48
                End If
                strSpaceString = Space(intNumSpaces)
                sbLine.Append(strSpaceString)
                sbLine.Append(strRemitAddress(2))
            End If
            sbReturnValue.AppendLine(sbLine.ToString)

            sbLine = New System.Text.StringBuilder
            If strVendorName.GetUpperBound(0) >= 3 Then
                strSpaceString = Space(8)
                sbLine.Append(strSpaceString)
                sbLine.Append(strVendorName(3))
            End If

            If strRemitAddress.GetUpperBound(0) >= 3 Then
                If strVendorName.GetUpperBound(0) >= 3 Then
                    intNumSpaces = Math.Max(0, 40 - strVendorName(3).Length)
                Else
                    intNumSpaces = 48
                End If
                strSpaceString = Space(intNumSpaces)
                sbLine.Append(strSpaceString)
                sbLine.Append(strRemitAddress(3))
            End If
            sbReturnValue.AppendLine(sbLine.ToString)

            sbLine = New System.Text.StringBuilder
            If strVendorName.GetUpperBound(0) >= 4 Then
                strSpaceString = Space(8)
                sbLine.Append(strSpaceString)
                sbLine.Append(strVendorName(4))
            End If

            If strRemitAddress.GetUpperBound(0) >= 4 Then
                If strVendorName.GetUpperBound(0) >= 4 Then
                    intNumSpaces = Math.Max(0, 40 - strVendorName(4).Length)
                Else
                    intNumSpaces = 48
                End If
                strSpaceString = Space(intNumSpaces)
                sbLine.Append(strSpaceString)
                sbLine.Append(strRemitAddress(4))
            End If
            sbReturnValue.AppendLine(sbLine.ToString)

            ' A 93-character underscore rule closes the header.
            sbReturnValue.AppendLine("".PadRight(93, CChar("_")))

            sbLine = New System.Text.StringBuilder
            ' The table is built only when the detail grid's first row has a value in column 1;
            ' otherwise a centered placeholder is written.
            If Not BlankStringValue(Me.qgLB.GetCellValue(1, 0).ToString) Then
                sbLine.Append(BuildPVTable())
            Else
                ' CInt(46.5 - 26 / 2) = CInt(33.5) rounds to even and gives 34, so the
                ' 26-character placeholder spans columns 34 to 59 of the 93.
                intNumSpaces = CInt(46.5 - ("***No Liability Records***".Length / 2))
                strSpaceString = Space(intNumSpaces)
                sbLine.Append(strSpaceString)
                sbLine.Append("***No Liability Records***")
            End If
            sbReturnValue.AppendLine(sbLine.ToString())

        Catch ex As Exception
            Return ""
        End Try

        Return sbReturnValue.ToString

    End Function

    ''' <summary>
    ''' Same placeholder rule as the header's detail section, but it tests for more than one grid
    ''' row instead of a value in the first row.
    ''' </summary>
    Private Function PVDetailString() As String
        Dim sbReturnValue As New System.Text.StringBuilder
        Dim sbLine As New System.Text.StringBuilder
        Dim intNumSpaces As Integer = 0
        Dim i As Integer = 0


        If Me.qgLB.RowCount > 1 Then
            sbLine.Append(BuildPVTable())
        Else
            intNumSpaces = CInt(46.5 - ("***No Liability Records***".Length / 2))
            sbLine.Append(Space(intNumSpaces))
            sbLine.AppendLine("***No Liability Records***")
        End If

        Return sbLine.ToString
    End Function

    ''' <summary>
    ''' Copies each row of qgLB into a DataTable bound to a new ucPVInstaprint grid, styles that
    ''' grid, adds the control to ccPVLines and returns ccPVLines.ToString. Each call adds another
    ''' row to ccPVLines.
    ''' </summary>
    Private Function BuildPVTable() As String
        Dim ucPVLines As New ucPVInstaprint
        Dim dtPV As New DataTable
        Dim fontHomeOffice As Font = New Font("Courier New", 8)
        Dim newrow As DataRow

        BuildBindPVINSPTable(ucPVLines.grdPVInstaprint, dtPV)
        ' Grid columns 2 to 9 map in order to the table's eight columns; columns 0 and 1 are not
        ' copied.
        For i As Integer = 0 To Me.qgLB.RowCount - 1
            newrow = dtPV.NewRow
            ' Text goes into the Double columns through the DataTable's conversion. A value that
            ' can't convert raises an exception; the rest of that row's fields stay empty, and the
            ' row is still added.
            Try
                newrow(objDistrict.AcctTitle.Trim) = Me.qgLB.GetCellValue(2, i).ToString
                newrow(FLDN_PAYMENT) = Me.qgLB.GetCellValue(3, i).ToString
                newrow(FLDN_DESCRIPTION) = Me.qgLB.GetCellValue(4, i).ToString
                newrow(FLDN_USETAXFLAG) = Me.qgLB.GetCellValue(5, i).ToString
                newrow(FLDN_1099Flag) = Me.qgLB.GetCellValue(6, i).ToString
                newrow(FLDN_DISCOUNTFLAG) = Me.qgLB.GetCellValue(7, i).ToString
                newrow(FLDN_NETPYMT) = Me.qgLB.GetCellValue(8, i).ToString
                ' Budget balance is set only when present, since an empty string can't be
                ' converted into the Double column.
                If Not BlankStringValue(Me.qgLB.GetCellValue(9, i).ToString) Then
                    newrow(FLDN_BDGTBALANCE) = Me.qgLB.GetCellValue(9, i).ToString
                End If
            Catch ex As Exception

            End Try
            dtPV.Rows.Add(newrow)
        Next

        ' A trailing empty row is added. The grid is bound to dtPV, so its last row is this blank
        ' row, and it gets height 3 and a black color to draw a rule under the lines.
        newrow = dtPV.NewRow
        dtPV.Rows.Add(newrow)

        Dim rowHeights As New Dictionary(Of Integer, Integer)
        Dim rowColors As New Dictionary(Of Integer, System.Drawing.Color)
        Dim rowFonts As New Dictionary(Of Integer, Font)
        Dim boldFont As New Font("Courier New", 8, FontStyle.Bold)

        rowHeights(ucPVLines.grdPVInstaprint.Rows.Count - 1) = 3
        rowColors(ucPVLines.grdPVInstaprint.Rows.Count - 1) = Color.Black

        ucPVLines.SetRowHeights(rowHeights)
        ucPVLines.SetRowColors(rowColors)
        ' Every styled column uses the same 8-point Courier New font as the headers.
        ucPVLines.grdPVInstaprint.HeaderFont = fontHomeOffice
        ucPVLines.grdPVInstaprint.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        ucPVLines.grdPVInstaprint.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        ucPVLines.grdPVInstaprint.Columns(1).DefaultCellStyle.Font = fontHomeOffice
        ucPVLines.grdPVInstaprint.Columns(1).Width = 300

        ucPVLines.grdPVInstaprint.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        ucPVLines.grdPVInstaprint.Columns(2).DefaultCellStyle.Font = fontHomeOffice
        ucPVLines.grdPVInstaprint.Columns(2).DefaultCellStyle.Format = "N"
        ucPVLines.grdPVInstaprint.Columns(2).Width = 100

        ucPVLines.grdPVInstaprint.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        ucPVLines.grdPVInstaprint.Columns(3).DefaultCellStyle.Font = fontHomeOffice
        ucPVLines.grdPVInstaprint.Columns(3).Width = 300

        ucPVLines.grdPVInstaprint.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        ucPVLines.grdPVInstaprint.Columns(4).DefaultCellStyle.Font = fontHomeOffice
        ucPVLines.grdPVInstaprint.Columns(4).Width = 25


        ucPVLines.grdPVInstaprint.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        ucPVLines.grdPVInstaprint.Columns(5).DefaultCellStyle.Font = fontHomeOffice
        ucPVLines.grdPVInstaprint.Columns(5).Width = 25

        ucPVLines.grdPVInstaprint.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        ucPVLines.grdPVInstaprint.Columns(6).DefaultCellStyle.Font = fontHomeOffice
        ucPVLines.grdPVInstaprint.Columns(6).Width = 25

        ucPVLines.grdPVInstaprint.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ucPVLines.grdPVInstaprint.Columns(7).DefaultCellStyle.Font = fontHomeOffice
        ucPVLines.grdPVInstaprint.Columns(7).DefaultCellStyle.Format = "N"
        ucPVLines.grdPVInstaprint.Columns(7).Width = 100

        ' Column 8 is styled only when the source grid's cell in column 8 of its second row (index
        ' 1) is non-blank; otherwise it keeps the grid's defaults.
        If Not BlankStringValue(Me.qgLB.GetCellValue(8, 1).ToString) Then
            ucPVLines.grdPVInstaprint.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ucPVLines.grdPVInstaprint.Columns(8).DefaultCellStyle.Font = fontHomeOffice
            ucPVLines.grdPVInstaprint.Columns(8).DefaultCellStyle.Format = "N"
            ucPVLines.grdPVInstaprint.Columns(8).Width = 100
        End If

        ' Height grows by 15 for every row, including the trailing blank row, on top of the
        ' control's starting height.
        ucPVLines.Width = 10000
        ucPVLines.Height += (15 * ucPVLines.grdPVInstaprint.Rows.Count)
        ucPVLines.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
        ucPVLines.BackColor = Color.FromArgb(221, 232, 232)
        Me.ccPVLines.AddRow(ucPVLines)
        Me.ccPVLines.BackColor = Color.FromArgb(184, 177, 163)
        Return (Me.ccPVLines.ToString)
    End Function

    ''' <summary>
    ''' Resets dt and gives it eight columns: the one named by objDistrict.AcctTitle, payment,
    ''' description, three flag columns, net payment and budget balance, with the three amounts
    ''' typed Double. Binding happens before any rows are added, so rows added later appear in
    ''' gGrid. The grid is set read-only with full-row selection.
    ''' </summary>
    Private Sub BuildBindPVINSPTable(ByRef gGrid As TELTANORSystem.GUI.Controls.TELTANORGridNET, ByRef dt As DataTable)
        dt.Clear()
        dt.Columns.Clear()
        With dt
            .Columns.Add(objDistrict.AcctTitle.Trim, Type.GetType("System.String"))
            .Columns.Add(FLDN_PAYMENT, Type.GetType("System.Double"))
            .Columns.Add(FLDN_DESCRIPTION, Type.GetType("System.String"))
            .Columns.Add(FLDN_USETAXFLAG, Type.GetType("System.String"))
            .Columns.Add(FLDN_1099Flag, Type.GetType("System.String"))
            .Columns.Add(FLDN_DISCOUNTFLAG, Type.GetType("System.String"))
            .Columns.Add(FLDN_NETPYMT, Type.GetType("System.Double"))
            .Columns.Add(FLDN_BDGTBALANCE, Type.GetType("System.Double"))
        End With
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
    ''' Creates _SSManager once and reuses it on later calls, then lays out the strips.
    ''' SplitContainer1 is fitted between them: its top is the upper strip's bottom edge and its
    ''' height runs to the lower strip's top. The strips must be set up before these positions are
    ''' read.
    ''' </summary>
    Private Sub SetUpStatusStrips()
        If _SSManager Is Nothing Then
            _SSManager = New TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager(Me)
        End If
        _SSManager.SetUpStatusStrips(True, True, True, True, True, True, True, True, True, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORStatusStripMode.messageDefault, _mode)
        _SSManager.DataAccessModePanel.TextAlign = ContentAlignment.TopLeft
        _SSManager.DataAccessModePanel.Enabled = True

        _SSManager.DataAccessModePanel.Visible = True

        Me.StatusStrip1.Dock = DockStyle.Top


        Me.SplitContainer1.Top = _SSManager.UpperStatusStrip.Top + _SSManager.UpperStatusStrip.Height
        Me.SplitContainer1.Height = _SSManager.LowerStatusStrip.Top - Me.SplitContainer1.Top


        ' The " - Override Mode" suffix is added only when override is on and a mode other than
        ' none is set.
        If Me._IsOverrideMode AndAlso Me.Mode <> TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.dfmNone Then
            DisplayMode(Me.Mode, " - Override Mode")
        Else
            DisplayMode(Me.Mode, "")
        End If

        ' Each call adds another tsiDirty label, 20 wide, and attaches the message panel handlers
        ' again.
        Dim dirtyLabel As System.Windows.Forms.ToolStripLabel
        dirtyLabel = CType(_SSManager.UpperStatusStrip.Items.Add(""), System.Windows.Forms.ToolStripLabel)
        dirtyLabel.Anchor = System.Windows.Forms.AnchorStyles.Right
        dirtyLabel.AutoSize = False
        dirtyLabel.AutoToolTip = False
        dirtyLabel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        dirtyLabel.DoubleClickEnabled = False
        dirtyLabel.Name = "tsiDirty"
        dirtyLabel.ToolTipText = "Shows whether a change has been made on the form"
        dirtyLabel.Visible = True
        dirtyLabel.Width = 20
        AddMessagePanelHandlers()
    End Sub


    Private Sub AddMessagePanelHandlers()

        Try

            AddHandler _SSManager.MessagePanel.Click, AddressOf MessagePanel_Click
            AddHandler _SSManager.MessagePanel.MouseUp, AddressOf MessagePanel_MouseUp

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Shows the current status message in a dialog, with each ".  " (a period and two spaces)
    ''' turned into a line break. So "Saved.  Printed." shows as "Saved" and "Printed." on two
    ''' lines. An empty message shows nothing, and errors are swallowed.
    ''' </summary>
    Private Sub MessagePanel_Click(sender As Object, e As System.EventArgs)

        Try
            Dim sMessageText As String

            sMessageText = _SSManager.getStatusMessage

            If sMessageText = "" Then Exit Sub
            MessageBox.Show(Replace(sMessageText, ".  ", Chr(13) + Chr(10)), _
                            "Status Message (Press Ctrl+C to Copy)", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Information, _
                            MessageBoxDefaultButton.Button1, _
                            "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", _
                            0, _
                            Nothing, _
                            HorizontalAlignment.Left, _
                            False, _
                            "OK", _
                            0)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Only a right-button release opens the menu. The mouse position is relative to the panel, so
    ''' adding the panel's bounds converts it to the owning strip's coordinates: a click at X 15 on
    ''' a panel at X 120 opens the menu at 135.
    ''' </summary>
    Private Sub MessagePanel_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs)

        Try

            If e.Button <> System.Windows.Forms.MouseButtons.Right Then Exit Try

            Me.ContextMenuStrip_MessagePanel.Show(CType(_SSManager.MessagePanel.Owner, Control), New Point(e.X + _SSManager.MessagePanel.Bounds.X, e.Y + _SSManager.MessagePanel.Bounds.Y))

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Clear and Copy are enabled only when a manager exists and it holds a non-empty message.
    ''' </summary>
    Private Sub ContextMenuStrip_MessagePanel_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip_MessagePanel.Opening

        Try

            If _SSManager Is Nothing Then
                Me.cmsMessagePanel_Clear.Enabled = False
                Me.cmsMessagePanel_Copy.Enabled = False

                Exit Try

            End If

            If Me._SSManager.getStatusMessage = "" Then

                Me.cmsMessagePanel_Clear.Enabled = False
                Me.cmsMessagePanel_Copy.Enabled = False

            Else

                Me.cmsMessagePanel_Clear.Enabled = True
                Me.cmsMessagePanel_Copy.Enabled = True

            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Does nothing before SetUpStatusStrips has created the manager.
    ''' </summary>
    Private Sub cmsMessagePanel_Clear_Click(sender As System.Object, e As System.EventArgs) Handles cmsMessagePanel_Clear.Click

        Try

            If _SSManager Is Nothing Then Exit Try

            _SSManager.clearStatusMessage()

        Catch ex As Exception
        End Try

    End Sub

    Private Sub cmsMessagePanel_Copy_Click(sender As System.Object, e As System.EventArgs) Handles cmsMessagePanel_Copy.Click

        Try

            If _SSManager Is Nothing Then Exit Try

            Dim sMessage As String

            sMessage = _SSManager.getStatusMessage

            ' Empty text is skipped because Clipboard.SetText rejects an empty string, so the
            ' clipboard is cleared only when there is something to copy.
            If sMessage = "" Then Exit Try

            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(sMessage)

        Catch ex As Exception
        End Try

    End Sub


End Class
