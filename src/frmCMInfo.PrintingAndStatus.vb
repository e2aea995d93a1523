' Checks a credit memo for duplicates before saving, builds and shows a fixed-width text printout
' of it, and wires up the status strips and their message panel. The save check first asks the
' server whether the memo number is taken (add mode only), then whether the vendor number and
' description pair already exists; both steps set the shared booDuplicateInvoice flag. For
' printing, cmdInstaprint pulls text from InspectDetailString, which uses PVHeaderString;
' PVHeaderString lays out 93-column header lines and appends the detail table from BuildPVTable,
' which binds a data table through BuildBindPVINSPTable. EnforceBatchEnvironment sets which batch
' controls are visible, and the printout reads that to choose its batch text. SetUpStatusStrips
' creates the shared _SSManager, and the message panel handlers and context menu items all work
' through it.
Imports System.Text
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.TELTANORNetBase
Imports System.ComponentModel
Imports TELTANORSystem.GUI.Controls
Imports TELTANORNetDatabases.GlobalServerCalls
Imports TELTANORSystem.GUI.EventHandling
Imports CybeLia.GlobalServerCalls


Partial Public Class frmCMInfo
    Inherits System.Windows.Forms.Form

    'mode is the data editing mode of the form: Viewing, Addition or Modification
    'status bar manager variable


    Private Function CancelSaveBecauseDuplicateInvoice() As Boolean

        ' The table name and title are passed to checkForDuplicateInvoice as arguments.
        Dim strPVTable As String = "CRPYMT"
        Dim strTNXTableTitle As String = "Credit Memo"

        Dim strVendorNo As String = CurrVendorRecord.Value.No
        ' The description text serves as the invoice number in the vendor and invoice uniqueness
        ' check.
        Dim strInvNo As String = qtbDescription.Text.Trim
        Dim oldVendor As String = ""
        Dim oldInvNo As String = ""
        Dim strMessage As String = ""

        'if user is in add mode - verify that CM number does not already exist
        If Mode = DATA_FORM_MODE.ADD_MODE Then
            ' In add mode a taken memo number ends the check at once, so the vendor and
            ' description check below does not run.
            If checkForDuplicateNum() Then
                DisplayStatus(strTNXTableTitle & " #" & qtbInvoiceNo.Text.PadLeft(6, "0"c) & " already exists")
                AddValidationError("", strTNXTableTitle & " #" & qtbInvoiceNo.Text.PadLeft(6, "0"c) & " already exists", "Duplicate Invoice Number", False, True)
                Return True
            End If
        Else
            ' Outside add mode the saved record's vendor and invoice are passed on as the old
            ' values. In add mode they stay empty strings.
            If _originalCMData._PVHeaderData.PVHeader.AphdViVe IsNot Nothing Then oldVendor = _originalCMData._PVHeaderData.PVHeader.AphdViVe
            If _originalCMData._PVHeaderData.PVHeader.AphdViInv IsNot Nothing Then oldInvNo = _originalCMData._PVHeaderData.PVHeader.AphdViInv
        End If

        ' Resetting the flag here keeps an earlier result from surviving. In add mode this also
        ' clears the False that checkForDuplicateNum just stored.
        booDuplicateInvoice = False
        'verify that combination of vendor no, and description is unique
        If (IsNumeric(strVendorNo) AndAlso strInvNo <> "" AndAlso checkForDuplicateInvoice(strPVTable, strVendorNo, strInvNo, oldVendor, oldInvNo, strMessage, True)) Then
            ' The server check runs only for a numeric vendor number and a non-blank description,
            ' because AndAlso stops at the first false test. strMessage holds the text the check
            ' returned for the duplicate.
            AddValidationError("", strMessage, "Duplicate Invoice", False, True)
            booDuplicateInvoice = True
            DisplayStatus(strMessage)
            ' Focus goes to the description field, the field that made the pair a duplicate.
            qtbDescription.Focus()
            Return True
        Else
            ' False lets the caller go on with the save.
            Return False
        End If

    End Function

    ''' <summary>
    ''' Fills the InstaPrint control with the whole credit memo text and shows it. Any earlier text
    ''' is cleared first, so prints do not pile up.
    ''' </summary>
    Private Sub cmdInstaprint()

        ' set default install print path if null or blank
        If inpMain.FileSaveLocation Is Nothing OrElse inpMain.FileSaveLocation.Trim = "" Then
            ' With no save location set, print data goes to an InstaPrintData folder under the
            ' application's startup directory.
            inpMain.FileSaveLocation = System.Windows.Forms.Application.StartupPath & "\InstaPrintData\"
        End If

        'clear the printCCObject
        inpMain.ClearText()
        ' The entire multi-line report is added as one item, with its embedded line breaks.
        inpMain.AddLine(InspectDetailString, 0)
        'print the document

        inpMain.ShowInstaPrint(False)

    End Sub

    ''' <summary>
    ''' Returns True when the typed memo number already exists and stores the same value in
    ''' booDuplicateInvoice. With autonumbering on, no server call is made and the result is False.
    ''' </summary>
    Private Function checkForDuplicateNum() As Boolean
        If _AutonumberOn = True Then
            booDuplicateInvoice = False
            Return booDuplicateInvoice
        Else
                Dim tnxNoAvailable As Boolean
                Dim detailedMessage As String = ""

                ' The number is zero-padded to six digits before the lookup, so "42" is checked as
                ' "000042".
                Dim myCM As String = qtbInvoiceNo.Text.PadLeft(6, "0"c)

                tnxNoAvailable = CheckTNXDoesNotExist(EntryPoint._MySocketProxy, "CM", myCM, detailedMessage, "", "")

                ' The server call reports whether the number is free, so the result is negated to
                ' mean "is a duplicate".
                booDuplicateInvoice = Not tnxNoAvailable

                Return booDuplicateInvoice

        End If

    End Function

    'this function builds the string used to instaprint the Credit Memo Information
    Private Function InspectDetailString() As String
        ' The printout is the header text, and the header text already includes the detail table.
        Dim thisPrintCCObject As New StringBuilder

        'add header information
        thisPrintCCObject.Append(PVHeaderString)

        Return thisPrintCCObject.ToString

    End Function

    ''' <summary>
    ''' Builds the header block, vendor and remit addresses, a rule line and the detail table, all
    ''' laid out for 93 columns. Any exception, including a negative pad width, makes the whole
    ''' method return an empty string.
    ''' </summary>
    Private Function PVHeaderString() As String

        Dim thisCCObj As New StringBuilder
        Dim thisContainer As New StringBuilder

        Dim numConstantSpaces As Integer = 0
        Dim strContainer As String = ""
        Try

            thisContainer.Append("District: ")
            thisContainer.Append(TELTANORClass.UserDiNo)
            ' This centers the title on 93 columns. (93 - 23) / 2 = 35, so with district "12" the
            ' prefix "District: 12" is 12 characters and gets 23 spaces, and the title starts at
            ' column 35. A prefix longer than 35 characters gives a negative width, which makes
            ' PadRight throw.
            numConstantSpaces = CInt((93 - "Credit Memo Information".Length) / 2) - thisContainer.ToString.Length
            ' Padding an empty string yields exactly numConstantSpaces spaces.
            strContainer = strContainer.PadRight(numConstantSpaces, CType(" ", Char))
            thisContainer.Append(strContainer)
            thisContainer.Append("Credit Memo Information")


            numConstantSpaces = 0
            strContainer = ""

            ' This right-aligns "TELTANOR/OASIS" so the line ends at column 93. For example, a
            ' 58-character line gets 93 - 58 - 14 = 21 spaces.
            numConstantSpaces = 93 - thisContainer.ToString.Length - "TELTANOR/OASIS".Length
            strContainer = strContainer.PadRight(numConstantSpaces, CType(" ", Char))
            thisContainer.Append(strContainer)
            thisContainer.Append("TELTANOR/OASIS")
            numConstantSpaces = 0
            strContainer = ""
            thisCCObj.AppendLine(thisContainer.ToString)

            thisContainer = New StringBuilder
            ' The memo number and date are printed as the controls show them, with no padding.
            thisContainer.Append("Credit Memo: ")
            thisContainer.Append(qtbInvoiceNo.Text)
            thisContainer.Append(" Invoice Date: ")
            thisContainer.Append(qdpInvoiceDate.Text)
            thisCCObj.AppendLine(thisContainer.ToString)

            thisContainer = New StringBuilder
            thisContainer.Append("Description: ")
            thisContainer.Append(qtbDescription.Text)

            ' This pads the description line to 69 columns. A description over 56 characters gets
            ' no padding.
            numConstantSpaces = Math.Max(0, 69 - thisContainer.ToString.Length)
            strContainer = Space(numConstantSpaces)
            thisContainer.Append(strContainer)
            thisCCObj.AppendLine(thisContainer.ToString)

            thisContainer = New StringBuilder
            thisContainer.Append("Batch Number: ")
            ' EnforceBatchEnvironment shows this label when there is no batch environment or
            ' batching is off, so the placeholder text is printed. Otherwise the visible text box
            ' or the combo box supplies the number.
            If lblBatchEnvironment.Visible Then
                thisContainer.Append("Batch Environment Not Set")

            ElseIf qtbBatchNumber.Visible = True Then
                thisContainer.Append(qtbBatchNumber.Text)

            Else
                thisContainer.Append(qcbBatchNumber.Text)
            End If
            ' The pad is 78 minus the 9 characters of "Discount:", so the line ends at column 69.
            ' The word itself is never appended. For example, "Batch Number: 123" is 17 characters
            ' and gets 78 - 9 - 17 = 52 spaces.
            numConstantSpaces = 78 - ("Discount:".Length + thisContainer.ToString.Length)
            strContainer = Space(numConstantSpaces)
            thisContainer.Append(strContainer)
            thisCCObj.AppendLine(thisContainer.ToString)

            thisContainer = New StringBuilder
            thisContainer.Append("Vendor No/Address: ")
            thisContainer.Append(VendorNumber & "/" & UcVendorDisplay1.VendorAddress & " " & UcVendorDisplay1.VendorHoldMessage)
            ' This puts "Warrant No: " at column 67. For example, a 40-character vendor part gets
            ' 78 - 11 - 40 = 27 spaces. A vendor part over 67 characters makes Space throw, and
            ' the Catch then returns an empty header.
            numConstantSpaces = 78 - ("Warrant No:".Length + thisContainer.ToString.Length)
            strContainer = Space(numConstantSpaces)
            thisContainer.Append(strContainer)
            thisContainer.Append("Warrant No: ")
            thisContainer.Append(qcbWarrantNo.Text)
            thisCCObj.AppendLine(thisContainer.ToString)

            ' Two empty lines separate the vendor line from the address block.
            thisContainer = New StringBuilder

            thisCCObj.AppendLine(thisContainer.ToString)

            thisContainer = New StringBuilder
            thisCCObj.AppendLine(thisContainer.ToString)

            thisContainer = New StringBuilder
            ' Both names are split into lines on CR/LF, and at most the first five lines (indexes
            ' 0 to 4) of each are printed. Split returns at least one element, so index 0 can be
            ' read without a check.
            Dim vendorParts() As String = Split(UcVendorDisplay1.VendorName, vbCrLf)
            Dim remitParts() As String = Split(UcVendorDisplay1.VendorRemitName, vbCrLf)

            ' The heading puts "Vendor name/address" at column 15 and "Remit name/address" at
            ' column 15 + 19 + 20 = 54.
            strContainer = Space(15)
            thisContainer.Append(strContainer)
            thisContainer.Append("Vendor name/address")
            strContainer = Space(20)
            thisContainer.Append(strContainer)
            thisContainer.Append("Remit name/address")

            thisCCObj.AppendLine(thisContainer.ToString)

            thisContainer = New StringBuilder

            strContainer = Space(8)
            thisContainer.Append(strContainer)
            thisContainer.Append(vendorParts(0))

            ' Vendor lines start at column 8 and remit lines at column 48, which is 8 plus 40. A
            ' vendor line longer than 40 characters gets no padding.
            numConstantSpaces = Math.Max(0, 40 - vendorParts(0).Length)
            strContainer = Space(numConstantSpaces)
            thisContainer.Append(strContainer)
            thisContainer.Append(remitParts(0))

            thisCCObj.AppendLine(thisContainer.ToString)

            thisContainer = New StringBuilder
            If UBound(vendorParts) >= 1 Then
                strContainer = Space(8)
                thisContainer.Append(strContainer)
                thisContainer.Append(vendorParts(1))
            End If

            If UBound(remitParts) >= 1 Then

                If UBound(vendorParts) >= 1 Then
                    numConstantSpaces = Math.Max(0, 40 - vendorParts(1).Length)
                Else
                    ' With no vendor line at this index the row is still empty, so 48 spaces put
                    ' the remit text at column 48, the same column as when 8 spaces and a 40-wide
                    ' vendor field come first.
                    numConstantSpaces = 48
                End If
                strContainer = Space(numConstantSpaces)
                thisContainer.Append(strContainer)
                thisContainer.Append(remitParts(1))
            End If

            thisCCObj.AppendLine(thisContainer.ToString)

            thisContainer = New StringBuilder

            If UBound(vendorParts) >= 2 Then
                strContainer = Space(8)
                thisContainer.Append(strContainer)
                thisContainer.Append(vendorParts(2))
            End If

            If UBound(remitParts) >= 2 Then

                If UBound(vendorParts) >= 2 Then
                    numConstantSpaces = Math.Max(0, 40 - vendorParts(2).Length)
                Else
                    numConstantSpaces = 48
                End If
                strContainer = Space(numConstantSpaces)
                thisContainer.Append(strContainer)
                thisContainer.Append(remitParts(2))
            End If

            thisCCObj.AppendLine(thisContainer.ToString)

            thisContainer = New StringBuilder

            If UBound(vendorParts) >= 3 Then
                strContainer = Space(8)
                thisContainer.Append(strContainer)
                thisContainer.Append(vendorParts(3))
            End If

            If UBound(remitParts) >= 3 Then

                If UBound(vendorParts) >= 3 Then
                    numConstantSpaces = Math.Max(0, 40 - vendorParts(3).Length)
                Else
                    numConstantSpaces = 48
                End If
                strContainer = Space(numConstantSpaces)
                thisContainer.Append(strContainer)
                thisContainer.Append(remitParts(3))
            End If

            thisCCObj.AppendLine(thisContainer.ToString)

            thisContainer = New StringBuilder

            If UBound(vendorParts) >= 4 Then
                strContainer = Space(8)
                thisContainer.Append(strContainer)
                thisContainer.Append(vendorParts(4))
            End If

            If UBound(remitParts) >= 4 Then

                If UBound(vendorParts) >= 4 Then
                    numConstantSpaces = Math.Max(0, 40 - vendorParts(4).Length)
                Else
                    numConstantSpaces = 48
                End If
                strContainer = Space(numConstantSpaces)
                thisContainer.Append(strContainer)
                thisContainer.Append(remitParts(4))
            End If

            thisCCObj.AppendLine(thisContainer.ToString)
            ' A rule of 93 underscores, the full page width, closes the header.
            thisCCObj.AppendLine("".PadRight(93, CType("_", Char)))

            thisContainer = New StringBuilder

            ' A blank account number in the first grid row means there are no detail lines, so a
            ' centered message is printed instead of the table.
            If Not BlankStringValue(qgCM.GetCellValue(COLI_ACCTNUMBER, 0).ToString) Then
                thisContainer.Append(BuildPVTable)
            Else
                ' The message is 28 characters long, so 46.5 - 14 = 32.5. CInt rounds halves to
                ' even, giving 32 leading spaces.
                numConstantSpaces = CInt(46.5 - ("***No Credit Memo Records***".Length / 2))
                strContainer = Space(numConstantSpaces)
                thisContainer.Append(strContainer)
                thisContainer.Append("***No Credit Memo Records***")
            End If

            thisCCObj.AppendLine(thisContainer.ToString)

        Catch ex As Exception
            Return ""

        End Try

        ' Each section was added with AppendLine, so the result ends with a line break.
        Return thisCCObj.ToString

    End Function

    ''' <summary>
    ''' With no batch environment, only the "not set" label shows. Otherwise the label shows only
    ''' when batching is off, and the batch combo and refresh button show for every other batch
    ''' type. qtbBatchNumber is not changed here.
    ''' </summary>
    Private Sub EnforceBatchEnvironment()
        If _currBatchEnvironment Is Nothing Then
            lblBatchEnvironment.Visible = True
            qcbBatchNumber.Visible = False
            qcbBatchRefresh.Visible = False
        Else
            lblBatchEnvironment.Visible = _currBatchEnvironment.BatchType = GlobalServerCalls.BatchEnvironment.BatchTypes.NoBatching
            qcbBatchNumber.Visible = (_currBatchEnvironment.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.NoBatching)
            qcbBatchRefresh.Visible = (_currBatchEnvironment.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.NoBatching)
        End If
    End Sub


    Private Function PVDetailString() As String

        Dim thisCCObj As New StringBuilder
        Dim thisContainer As New StringBuilder
        Dim numConstantSpaces As Integer = 0

        ' The table is built only when the grid has more than one row. A grid with one row or none
        ' gets the centered message instead.
        If qgCM.RowCount > 1 Then

            thisContainer.Append(BuildPVTable)
        Else
            numConstantSpaces = CInt(46.5 - ("***No Credit Memo Records***".Length / 2))
            thisContainer.Append(Space(numConstantSpaces))
            ' AppendLine adds a trailing line break here. In PVHeaderString the break comes from
            ' the caller's AppendLine.
            thisContainer.AppendLine("***No Credit Memo Records***")

        End If

        Return thisContainer.ToString

    End Function

    ''' <summary>
    ''' Copies every row of qgCM into a data table bound to a new printout grid, styles that grid,
    ''' and adds it as a row of ccPVLines. Each call adds one more row to the shared ccPVLines. The
    ''' returned text is whatever ccPVLines.ToString gives.
    ''' </summary>
    Private Function BuildPVTable() As String
        Dim grdPVInstaPrint As New ucPVInstaprint
        Dim dtPV As New DataTable
        Dim fn As New Font("Courier New", 8)
        BuildBindPVINSPTable(grdPVInstaPrint.grdPVInstaprint, dtPV)

        For i As Integer = 0 To qgCM.RowCount - 1
            Dim row As DataRow = dtPV.NewRow

            Try
                ' Source grid columns 2 to 9 are copied in order. The account column key must
                ' match the one BuildBindPVINSPTable creates from the same trimmed AcctTitle. If
                ' an assignment fails, the rest of that row is skipped, but the row is still added
                ' with the fields set so far.
                row.Item(objDistrict.AcctTitle.Trim) = qgCM.GetCellValue(2, i).ToString
                row.Item(FLDN_PAYMENT) = qgCM.GetCellValue(3, i).ToString
                row.Item(FLDN_DESCRIPTION) = qgCM.GetCellValue(4, i).ToString
                row.Item(FLDN_USETAXFLAG) = qgCM.GetCellValue(5, i).ToString
                row.Item(FLDN_1099Flag) = qgCM.GetCellValue(6, i).ToString
                row.Item(FLDN_DISCOUNTFLAG) = qgCM.GetCellValue(7, i).ToString
                row.Item(FLDN_NETPYMT) = qgCM.GetCellValue(8, i).ToString
                ' A blank budget balance is not assigned, because an empty string cannot be
                ' converted for the Double column. The field stays DBNull.
                If Not (BlankStringValue(qgCM.GetCellValue(9, i).ToString)) Then
                    row.Item(FLDN_BDGTBALANCE) = qgCM.GetCellValue(9, i).ToString
                End If
            Catch ex As Exception
            End Try
            dtPV.Rows.Add(row)
        Next
        ' An empty row goes at the end. Its grid row is then set to height 3 and colored black, so
        ' it acts as a thin closing rule.
        dtPV.Rows.Add(dtPV.NewRow)

        Dim rowHeights As New Dictionary(Of Integer, Integer)
        Dim rowColors As New Dictionary(Of Integer, Color)
        Dim rowFonts As New Dictionary(Of Integer, Font)
        Dim HeaderFont As New Font("Courier New", 8, FontStyle.Bold)
        ' Count - 1 targets the last grid row, which is the empty row added just above.
        rowHeights(grdPVInstaPrint.grdPVInstaprint.Rows.Count - 1) = 3
        rowColors(grdPVInstaPrint.grdPVInstaprint.Rows.Count - 1) = Color.Black

        grdPVInstaPrint.SetRowHeights(rowHeights)
        grdPVInstaPrint.SetRowColors(rowColors)
        grdPVInstaPrint.grdPVInstaprint.HeaderFont = fn
        grdPVInstaPrint.grdPVInstaprint.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        ' Columns 1 and 3 are 300 wide, numeric columns use format "N" (grouped thousands, two
        ' decimals), and columns 4 to 6 are narrow 25-wide fields.
        grdPVInstaPrint.grdPVInstaprint.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdPVInstaPrint.grdPVInstaprint.Columns(1).DefaultCellStyle.Font = fn
        grdPVInstaPrint.grdPVInstaprint.Columns(1).Width = 300

        grdPVInstaPrint.grdPVInstaprint.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdPVInstaPrint.grdPVInstaprint.Columns(2).DefaultCellStyle.Font = fn
        grdPVInstaPrint.grdPVInstaprint.Columns(2).DefaultCellStyle.Format = "N"

        grdPVInstaPrint.grdPVInstaprint.Columns(2).Width = 100

        grdPVInstaPrint.grdPVInstaprint.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdPVInstaPrint.grdPVInstaprint.Columns(3).DefaultCellStyle.Font = fn
        grdPVInstaPrint.grdPVInstaprint.Columns(3).Width = 300


        grdPVInstaPrint.grdPVInstaprint.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdPVInstaPrint.grdPVInstaprint.Columns(4).DefaultCellStyle.Font = fn
        grdPVInstaPrint.grdPVInstaprint.Columns(4).Width = 25


        grdPVInstaPrint.grdPVInstaprint.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdPVInstaPrint.grdPVInstaprint.Columns(5).DefaultCellStyle.Font = fn
        grdPVInstaPrint.grdPVInstaprint.Columns(5).Width = 25

        grdPVInstaPrint.grdPVInstaprint.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdPVInstaPrint.grdPVInstaprint.Columns(6).DefaultCellStyle.Font = fn
        grdPVInstaPrint.grdPVInstaprint.Columns(6).Width = 25

        grdPVInstaPrint.grdPVInstaprint.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        grdPVInstaPrint.grdPVInstaprint.Columns(7).DefaultCellStyle.Font = fn
        grdPVInstaPrint.grdPVInstaprint.Columns(7).DefaultCellStyle.Format = "N"
        grdPVInstaPrint.grdPVInstaprint.Columns(7).Width = 100

        ' Column 8 is styled only when the net payment cell of the second source row is not blank.
        If Not BlankStringValue(qgCM.GetCellValue(8, 1).ToString) Then
            grdPVInstaPrint.grdPVInstaprint.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grdPVInstaPrint.grdPVInstaprint.Columns(8).DefaultCellStyle.Font = fn
            grdPVInstaPrint.grdPVInstaprint.Columns(8).DefaultCellStyle.Format = "N"
            grdPVInstaPrint.grdPVInstaprint.Columns(8).Width = 100

        End If

        ' Each table row adds 15 to the control's height, so it grows with the number of rows.
        grdPVInstaPrint.Width = 10000
        grdPVInstaPrint.Height += 15 * grdPVInstaPrint.grdPVInstaprint.Rows.Count
        grdPVInstaPrint.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
        grdPVInstaPrint.BackColor = Color.FromArgb(221, 232, 232)
        ccPVLines.AddRow(grdPVInstaPrint)

        ccPVLines.BackColor = Color.FromArgb(184, 177, 163)
        Return ccPVLines.ToString

    End Function

    ''' <summary>
    ''' Rebuilds the table's eight typed columns from scratch. Rows are cleared before columns, so a
    ''' reused table starts empty. The table is then bound to the grid, and the grid is made
    ''' read-only with full-row selection.
    ''' </summary>
    Private Sub BuildBindPVINSPTable(ByRef gGrid As TELTANORGridNET, ByRef dt As DataTable)

        dt.Clear()
        dt.Columns.Clear()
        With dt
            ' This column name must be the same trimmed AcctTitle key that BuildPVTable writes to.
            .Columns.Add(objDistrict.AcctTitle.Trim, Type.GetType("System.String"))
            .Columns.Add(FLDN_PAYMENT, Type.GetType("System.Double"))
            .Columns.Add(FLDN_DESCRIPTION, Type.GetType("System.String"))
            .Columns.Add(FLDN_USETAXFLAG, Type.GetType("System.String"))
            .Columns.Add(FLDN_1099Flag, Type.GetType("System.String"))
            .Columns.Add(FLDN_DISCOUNTFLAG, Type.GetType("System.String"))
            .Columns.Add(FLDN_NETPYMT, Type.GetType("System.Double"))
            .Columns.Add(FLDN_BDGTBALANCE, Type.GetType("System.Double"))
        End With

        'Makes the data viewing grid look proper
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
    ''' Creates the status strip manager once, then on every call sets up the strips, sizes the
    ''' split container between them, shows the mode, adds a fixed-width change indicator, and
    ''' attaches the message panel handlers.
    ''' </summary>
    Private Sub SetUpStatusStrips()

        'Assign an instance to the Status Strip Manager Class
        If _SSManager Is Nothing Then _SSManager = New TELTANORStatusStripManager(Me)

        'Even if the Status Strip Manager is already instantiated, the two status strps need to
        'be set up in case they have been cleared since initial form setup.  Set up the status
        'strips
        _SSManager.SetUpStatusStrips(True, True, True, True, True, True, True, True, True, _
            TELTANORStatusStripMode.NoSpecialMode, _mode)


        _SSManager.DataAccessModePanel.TextAlign = ContentAlignment.TopLeft
        _SSManager.DataAccessModePanel.Enabled = True
        _SSManager.DataAccessModePanel.Visible = True

        StatusStrip1.Dock = DockStyle.Top

        ' The split container fills the space between the strips. For example, an upper strip at
        ' top 0 with height 25 and a lower strip at top 500 give top 25 and height 475.
        SplitContainer1.Top = _SSManager.UpperStatusStrip.Top + _SSManager.UpperStatusStrip.Height
        SplitContainer1.Height = _SSManager.LowerStatusStrip.Top - SplitContainer1.Top

        ' The override suffix appears only while adding or editing, never in view mode.
        If _IsOverrideMode AndAlso (Mode <> DATA_FORM_MODE.VIEW_MODE) Then
            DisplayMode(Mode, " - Override Mode")
        Else
            DisplayMode(Mode, "")
        End If

        Dim tsiDirty As ToolStripLabel
        ' The new item starts with empty text. AutoSize is turned off below so the 20-pixel width
        ' takes effect.
        tsiDirty = CType(_SSManager.UpperStatusStrip.Items.Add(""), ToolStripLabel)

        With tsiDirty
            .Anchor = AnchorStyles.Right
            .AutoSize = False
            .AutoToolTip = False
            .DisplayStyle = ToolStripItemDisplayStyle.Text
            .DoubleClickEnabled = False
            .Name = "tsiDirty"
            .ToolTipText = "Shows whether a change has been made on the form"
            .Visible = True
            .Width = 20
        End With

        ' Each call adds another copy of the click and mouse-up handlers to the message panel.
        AddMessagePanelHandlers()


    End Sub

    Private Sub AddMessagePanelHandlers()
        Try

            ' Errors while attaching handlers are swallowed, so status strip setup still
            ' completes.
            AddHandler _SSManager.MessagePanel.Click, AddressOf MessagePanel_Click
            AddHandler _SSManager.MessagePanel.MouseUp, AddressOf MessagePanel_MouseUp

        Catch ex As Exception
            'Fail silently if this override fails.
        End Try

    End Sub

    Private Sub MessagePanel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            ' An empty status message shows nothing.
            Dim message As String = _SSManager.getStatusMessage
            If message = "" Then
                Exit Sub
            End If
            ' Each sentence break ".  " becomes a line break, so "Saved.  Batch closed" shows on
            ' two lines without the period.
            MessageBox.Show(Replace(message, ".  ", vbCrLf), "Status Message (Press Ctrl+C to Copy)", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)

        Catch ex As Exception
            'Fail silently if this override fails.
        End Try

    End Sub

    Private Sub MessagePanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try

            ' The panel's mouse position is relative to the panel, so its bounds offset are added
            ' to place the menu in owner coordinates. A click at (5,3) on a panel at (200,2) opens
            ' the menu at (205,5).
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                ContextMenuStrip_MessagePanel.Show(_SSManager.MessagePanel.Owner, New Point(e.X + _SSManager.MessagePanel.Bounds.X, e.Y + _SSManager.MessagePanel.Bounds.Y))
            End If

        Catch ex As Exception
            'Fail silently if this override fails.
        End Try
    End Sub

    ''' <summary>
    ''' Clear and Copy are enabled only when the manager exists and holds a non-empty message. In
    ''' every other case both are disabled.
    ''' </summary>
    Private Sub ContextMenuStrip_MessagePanel_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenuStrip_MessagePanel.Opening
        Try
            'Don't continue if the SSManager is null
            If _SSManager Is Nothing Then
                cmsMessagePanel_Clear.Enabled = False
                cmsMessagePanel_Copy.Enabled = False
                Exit Sub
            End If

            'Don't continue if the message itself is ""
            If _SSManager.getStatusMessage = "" Then
                cmsMessagePanel_Clear.Enabled = False
                cmsMessagePanel_Copy.Enabled = False
                Exit Sub
            End If

            cmsMessagePanel_Clear.Enabled = True
            cmsMessagePanel_Copy.Enabled = True

        Catch ex As Exception
            'Fail silently if this override fails.
        End Try
    End Sub

    Private Sub cmsMessagePanel_Clear_Click(sender As Object, e As EventArgs) Handles cmsMessagePanel_Clear.Click
        Try
            ' The manager may not exist yet if the status strips were never set up.
            If _SSManager Is Nothing Then Exit Sub
            _SSManager.clearStatusMessage()

        Catch ex As Exception
            'Fail silently if this override fails.
        End Try
    End Sub

    Private Sub cmsMessagePanel_Copy_Click(sender As Object, e As EventArgs) Handles cmsMessagePanel_Copy.Click
        Try
            If _SSManager Is Nothing Then Exit Sub
            Dim strMessage As String = _SSManager.getStatusMessage
            ' Clipboard.SetText throws on an empty string, so an empty message leaves the
            ' clipboard untouched.
            If strMessage = "" Then Exit Sub

            ' The clipboard is cleared first so only the status text remains on it.
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(strMessage)

        Catch ex As Exception
            'Fail silently if this override fails.
        End Try
    End Sub

End Class
