' Decides whether a travel claim save must be cancelled because its number or its vendor/invoice
' pair already exists, builds the fixed-width text report shown in the InstaPrint window, and sets
' up the form's status strips and message-panel menu. The save path runs
' CancelSaveBecauseDuplicateInvoice, which may call checkForDuplicateNum and then
' checkForDuplicateInvoice, and both record their result in booDuplicateInvoice. The report path
' runs cmdInstaprint, then InspectDetailString and PVHeaderString; PVHeaderString calls
' BuildPVTable, which uses BuildBindPVINSPTable to shape its grid. The status handlers all work
' through _SSManager, which SetUpStatusStrips creates on first use.
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports System.ComponentModel
Imports System.Text

Partial Public Class frmTCInfo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared, so one value serves every open frmTCInfo; SetUpStatusStrips reads it to add " -
    ''' Override Mode" to the mode text.
    ''' </summary>
    Private Shared _IsOverrideMode As Boolean

    ''' <summary>
    ''' Returns True to cancel the save after showing the reason in the status bar; when neither
    ''' check finds a duplicate the function reaches its end and returns the default False.
    ''' </summary>
    Private Function CancelSaveBecauseDuplicateInvoice() As Boolean

        Dim strPYTY As String = "TCPYMT"
        Dim strDocType As String = "Travel Claim"
        Dim strVeno As String
        Dim strInvNo As String
        Dim strViVe As String
        Dim strViInv As String
        Dim strDupInvoice As String

        strVeno = UcVendorDisplay1.VendorNumber
        ' The invoice value used in the vendor check is the trimmed description text, and focus
        ' goes back to qtbDescription on a match.
        strInvNo = qtbDescription.Text.Trim
        strViVe = ""
        strViInv = ""
        strDupInvoice = ""

        ' For a record that is not being edited, the claim number is checked first, and a match
        ' cancels at once without running the vendor check.
        If Mode <> DATA_FORM_MODE.EDIT_MODE Then

            'See if a dup invoice before doing set ups
            If checkForDuplicateNum() Then
                DisplayStatus(strDocType & " #" & String.Format("{0:000000}", qtbInvoiceNo.Text) & " already exists")
                Return True
            End If
        Else
            ' In edit mode, the stored vendor and invoice values go to the duplicate check.
            ' Outside edit mode they stay empty.
            If _originalTCData._PVHeaderData.PVHeader.AphdViVe IsNot Nothing Then strViVe = _originalTCData._PVHeaderData.PVHeader.AphdViVe
            If _originalTCData._PVHeaderData.PVHeader.AphdViInv IsNot Nothing Then strViInv = _originalTCData._PVHeaderData.PVHeader.AphdViInv
        End If

        ' Cleared after checkForDuplicateNum has set it, so from here on the flag reflects only
        ' the vendor/invoice check.
        booDuplicateInvoice = False

        ' AndAlso short-circuits, so the server check runs only when the vendor number is numeric
        ' and the description is not empty; otherwise no duplicate is reported.
        If IsNumeric(strVeno) AndAlso strInvNo <> "" AndAlso checkForDuplicateInvoice(strPYTY, strVeno, strInvNo, strViVe, strViInv, strDupInvoice, True) Then
            ' Vendor/Invoice number combination already exists, notify user and
            ' cancel save
            booDuplicateInvoice = True
            DisplayStatus(strDupInvoice)
            qtbDescription.Focus()
            Return True
        End If

    End Function

    ''' <summary>
    ''' Falls back to an InstaPrintData folder under the startup path when no save location is set,
    ''' then replaces any earlier text with the whole report passed as one block.
    ''' </summary>
    Private Sub cmdInstaprint()
        If inpMain.FileSaveLocation Is Nothing OrElse inpMain.FileSaveLocation.Trim = "" Then inpMain.FileSaveLocation = Application.StartupPath + "\InstaPrintData\"

        inpMain.ClearText()

        inpMain.AddLine(InspectDetailString, 0)
        inpMain.ShowInstaPrint(False)

    End Sub

    ''' <summary>
    ''' Determine if the travel claim number already exists.
    ''' </summary>
    ''' <returns>Returns True if already exists, else returns False</returns>
    Private Function checkForDuplicateNum() As Boolean
        ' When autonumbering is on, no server call is made and the result is always False.
        Dim strTNXKey As String = ""
        Dim strINVNum As String
        Dim bRet As Boolean

        Dim strDocType As String = "TC"

        If _AutonumberOn Then
            booDuplicateInvoice = False
            Return booDuplicateInvoice
        End If

        ' Zero-fills to six characters, e.g. "42" becomes "000042"; text of six or more characters
        ' is passed unchanged.
        strINVNum = qtbInvoiceNo.Text.PadLeft(6, "0")

        ' The server call reports True when the number is absent, so the stored and returned
        ' result is its negation.
        bRet = GlobalServerCalls.CheckTNXDoesNotExist(_MySocketProxy, strDocType, strINVNum, strTNXKey, "", "")

        booDuplicateInvoice = Not bRet
        Return booDuplicateInvoice
    End Function

    ''' <summary>
    ''' The report is only the header text, which already ends with the detail table or the
    ''' no-records line.
    ''' </summary>
    Private Function InspectDetailString() As String
        Dim sDetailString As New StringBuilder

        sDetailString.Append(PVHeaderString())

        Return sDetailString.ToString
    End Function

    ''' <summary>
    ''' Builds the report on a 93-column layout, one line per StringBuilder. Any exception inside
    ''' the Try returns an empty string, so the whole report is empty rather than partly built.
    ''' </summary>
    Private Function PVHeaderString() As String
        Dim sHeaderString As New System.Text.StringBuilder()
        Dim sLine As New System.Text.StringBuilder()
        Dim iSpace As Integer = 0
        Dim sSpace As String = ""
        Dim sRemitName() As String
        Dim sVendorName() As String

        Try
            sLine.Append("District: ")
            sLine.Append(UserDiNo)
            ' Centres the title: (93 - 24) / 2 = 34.5, which CInt rounds to even, giving 34. With
            ' "District: 12" (12 characters), 22 spaces put the title at column 34. If the
            ' district text is longer than 34 characters the count is negative and PadRight
            ' throws.
            iSpace = CInt((93 - "Travel Claim Information".Length) / 2) - sLine.ToString.Length
            sSpace = sSpace.PadRight(iSpace, " ")
            sLine.Append(sSpace)
            sLine.Append("Travel Claim Information")
            iSpace = 0 : sSpace = ""
            ' Right-aligns the product text: after the title the line is 58 long, and 93 - 58 - 14
            ' = 21 spaces, so the line ends at exactly 93.
            iSpace = (93 - sLine.ToString.Length) - "TELTANOR/OASIS".Length
            sSpace = sSpace.PadRight(iSpace, " ")
            sLine.Append(sSpace)
            sLine.Append("TELTANOR/OASIS")
            iSpace = 0 : sSpace = ""
            sHeaderString.AppendLine(sLine.ToString)


            sLine = New System.Text.StringBuilder()
            sLine.Append("Travel Claim: ")
            sLine.Append(qtbInvoiceNo.Text)
            sLine.Append(" Invoice Date: ")
            sLine.Append(qdpInvoiceDate.Text)
            sHeaderString.AppendLine(sLine.ToString)

            sLine = New System.Text.StringBuilder()
            sLine.Append("Description: ")
            sLine.Append(qtbDescription.Text)
            ' Pads the description line to 69 characters; for a description over 56 characters the
            ' count is negative, Space throws, and the Catch returns an empty report.
            iSpace = (72 - 3) - sLine.ToString.Length
            sSpace = Space(iSpace)
            sLine.Append(sSpace)
            sHeaderString.AppendLine(sLine.ToString)

            sLine = New System.Text.StringBuilder()
            sLine.Append("Batch Number: ")
            ' The batch number comes from whichever batch control is showing; the visible
            ' environment label takes precedence and prints a fixed notice instead of a number.
            If lblBatchEnvironment.Visible Then
                sLine.Append("Batch Environment Not Set")
            ElseIf qtbBatchNumber.Visible Then
                sLine.Append(qtbBatchNumber.Text)
            Else
                sLine.Append(qcbBatchNumber.Text)
            End If
            sHeaderString.AppendLine(sLine.ToString)

            sLine = New System.Text.StringBuilder()
            sLine.Append("Vendor No/Address: ")
            sLine.Append(UcVendorDisplay1.VendorNumber & "/" & UcVendorDisplay1.VendorAddress & " " & UcVendorDisplay1.VendorHoldMessage)
            ' Puts "Warrant No:" at column 67 whatever the vendor text's length, e.g. a
            ' 40-character line gets 78 - (11 + 40) = 27 spaces. A line over 67 characters makes
            ' Space throw.
            iSpace = 78 - ("Warrant No:".Length + sLine.ToString.Length)
            sSpace = Space(iSpace)
            sLine.Append(sSpace)
            sLine.Append("Warrant No: ")
            sLine.Append(qcbWarrantNo.Text)
            sHeaderString.AppendLine(sLine.ToString)

            sLine = New System.Text.StringBuilder()
            sHeaderString.AppendLine(sLine.ToString)

            sLine = New System.Text.StringBuilder()
            sHeaderString.AppendLine(sLine.ToString)

            sLine = New System.Text.StringBuilder()
            ' Split always returns at least one element, even for an empty or Nothing name, so
            ' index 0 below is always present.
            sVendorName = Split(UcVendorDisplay1.VendorName, vbCrLf)
            sRemitName = Split(UcVendorDisplay1.VendorRemitName, vbCrLf)
            ' The column headings sit at columns 15 and 54.
            sSpace = Space(15)
            sLine.Append(sSpace)
            sLine.Append("Vendor name/address")
            sSpace = Space(20)
            sLine.Append(sSpace)
            sLine.Append("Remit name/address")
            sHeaderString.AppendLine(sLine.ToString)

            sLine = New System.Text.StringBuilder()
            sSpace = Space(8)
            sLine.Append(sSpace)
            sLine.Append(sVendorName(0))
            ' The remit column starts at 8 + 40 = 48. A vendor line longer than 40 characters
            ' gets no padding, so the remit line follows it directly.
            iSpace = Math.Max(0, 40 - sVendorName(0).Length)
            sSpace = Space(iSpace)
            sLine.Append(sSpace)
            sLine.Append(sRemitName(0))
            sHeaderString.AppendLine(sLine.ToString)

            sLine = New System.Text.StringBuilder()
            ' Rows 1 to 4 of the two names follow the same rule. When a row has a remit line but
            ' no vendor line, 48 spaces keep the remit text at column 48. Five name rows are
            ' always emitted, blank if empty, and lines after the fifth are not printed.
            If UBound(sVendorName) >= 1 Then
                sSpace = Space(8)
                sLine.Append(sSpace)
                sLine.Append(sVendorName(1))
            End If
            If UBound(sRemitName) >= 1 Then
                If UBound(sVendorName) >= 1 Then
                    iSpace = Math.Max(0, 40 - sVendorName(1).Length)
                Else
                    iSpace = 48
                End If
                sSpace = Space(iSpace)
                sLine.Append(sSpace)
                sLine.Append(sRemitName(1))
            End If
            sHeaderString.AppendLine(sLine.ToString)

            sLine = New System.Text.StringBuilder()
            If UBound(sVendorName) >= 2 Then
                sSpace = Space(8)
                sLine.Append(sSpace)
                sLine.Append(sVendorName(2))
            End If
            If UBound(sRemitName) >= 2 Then
                If UBound(sVendorName) >= 2 Then
                    iSpace = Math.Max(0, 40 - sVendorName(2).Length)
                Else
                    iSpace = 48
                End If
                sSpace = Space(iSpace)
                sLine.Append(sSpace)
                sLine.Append(sRemitName(2))
            End If
            sHeaderString.AppendLine(sLine.ToString)

            sLine = New System.Text.StringBuilder()
            If UBound(sVendorName) >= 3 Then
                sSpace = Space(8)
                sLine.Append(sSpace)
                sLine.Append(sVendorName(3))
            End If
            If UBound(sRemitName) >= 3 Then
                If UBound(sVendorName) >= 3 Then
                    iSpace = Math.Max(0, 40 - sVendorName(3).Length)
                Else
                    iSpace = 48
                End If
                sSpace = Space(iSpace)
                sLine.Append(sSpace)
                sLine.Append(sRemitName(3))
            End If
            sHeaderString.AppendLine(sLine.ToString)

            sLine = New System.Text.StringBuilder()
            If UBound(sVendorName) >= 4 Then
                sSpace = Space(8)
                sLine.Append(sSpace)
                sLine.Append(sVendorName(4))
            End If
            If UBound(sRemitName) >= 4 Then
                If UBound(sVendorName) >= 4 Then
                    iSpace = Math.Max(0, 40 - sVendorName(4).Length)
                Else
                    iSpace = 48
                End If
                sSpace = Space(iSpace)
                sLine.Append(sSpace)
                sLine.Append(sRemitName(4))
            End If
            sHeaderString.AppendLine(sLine.ToString)

            sHeaderString.AppendLine("".PadRight(93, "_"))

            sLine = New System.Text.StringBuilder()
            ' Whether the table is built depends only on the account number cell of the first grid
            ' row.
            If Not BlankStringValue(qgTC.GetCellValue(C_COL_ACCTNUMBER, 0).ToString) Then
                sLine.Append(BuildPVTable())
            Else
                ' Centres the 29-character text: 46.5 - 14.5 = 32 spaces.
                iSpace = 46.5 - ("***No Travel Claim Records***".Length / 2)
                sSpace = Space(iSpace)
                sLine.Append(sSpace)
                sLine.Append("***No Travel Claim Records***")
            End If
            sHeaderString.AppendLine(sLine.ToString)
        Catch ex As Exception
            Return ""
        End Try


        Return sHeaderString.ToString
    End Function

    ''' <summary>
    ''' Uses the row count rather than the first row's account cell to choose between the table and
    ''' the same centred no-records line.
    ''' </summary>
    Private Function PVDetailString() As String
        Dim sDetailString As New System.Text.StringBuilder()
        Dim iSpace As Integer = 0

        If qgTC.RowCount > 1 Then
            sDetailString.Append(BuildPVTable())
        Else
            iSpace = 46.5 - ("***No Travel Claim Records***".Length / 2)
            sDetailString.Append(Space(iSpace))
            sDetailString.AppendLine("***No Travel Claim Records***")
        End If

        Return sDetailString.ToString

    End Function

    ''' <summary>
    ''' Copies each qgTC row into a new DataTable bound to a fresh ucPVInstaprint grid, adds a
    ''' closing rule row, sets column widths and formats, then adds the control to ccPVLines and
    ''' returns ccPVLines.ToString. Each call adds one more control to ccPVLines.
    ''' </summary>
    Private Function BuildPVTable() As String
        Dim ucInst As New ucPVInstaprint
        Dim dt As New DataTable
        Dim f As New Font("Courier New", 8)
        Dim r As DataRow
        Dim i As Integer
        Dim g As TELTANORGridNET

        Dim rowHeights As Dictionary(Of Integer, Integer)
        Dim rowColors As Dictionary(Of Integer, Drawing.Color)
        Dim rowFonts As Dictionary(Of Integer, Drawing.Font)
        Dim boldFont As New Font("Courier New", 8, FontStyle.Bold)

        g = ucInst.grdPVInstaprint
        ' The table's columns must exist before rows are created, and the named columns used below
        ' must match the names added there.
        BuildBindPVINSPTable(g, dt)
        ucInst.grdPVInstaprint = g

        For i = 0 To qgTC.RowCount - 1
            r = dt.NewRow
            ' Reads grid columns 2 to 9 in order. An exception from any cell is ignored and the
            ' row is still added with the fields set before the failure.
            Try
                r.Item(objDistrict.AcctTitle.Trim) = qgTC.GetCellValue(2, i).ToString
                r.Item(FLDN_PAYMENT) = qgTC.GetCellValue(3, i).ToString
                r.Item(FLDN_DESCRIPTION) = qgTC.GetCellValue(4, i).ToString
                r.Item(FLDN_USETAXFLAG) = qgTC.GetCellValue(5, i).ToString
                r.Item(FLDN_1099Flag) = qgTC.GetCellValue(6, i).ToString
                r.Item(FLDN_DISCOUNTFLAG) = qgTC.GetCellValue(7, i).ToString
                r.Item(FLDN_NETPYMT) = qgTC.GetCellValue(8, i).ToString
                ' A blank budget balance is left as DBNull, because an empty string cannot be
                ' stored in the Double column.
                If Not BlankStringValue(qgTC.GetCellValue(9, i).ToString) Then r.Item(FLDN_BDGTBALANCE) = qgTC.GetCellValue(9, i).ToString
            Catch ex As Exception
            End Try
            dt.Rows.Add(r)
        Next i

        ' The extra empty row is drawn as a separator line.
        r = dt.NewRow
        dt.Rows.Add(r)

        rowHeights = New Dictionary(Of Integer, Integer)
        rowColors = New Dictionary(Of Integer, Drawing.Color)
        rowFonts = New Dictionary(Of Integer, Drawing.Font)

        ' AllowUserToAddRows is off, so the last grid row is the empty row just added, and it
        ' becomes a 3-pixel black line.
        rowHeights(ucInst.grdPVInstaprint.Rows.Count - 1) = 3
        rowColors(ucInst.grdPVInstaprint.Rows.Count - 1) = Drawing.Color.Black

        ucInst.SetRowHeights(rowHeights)
        ucInst.SetRowColors(rowColors)
        ucInst.grdPVInstaprint.HeaderFont = f

        ucInst.grdPVInstaprint.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ucInst.grdPVInstaprint.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        ucInst.grdPVInstaprint.Columns(1).DefaultCellStyle.Font = f
        ucInst.grdPVInstaprint.Columns(1).Width = 300

        ucInst.grdPVInstaprint.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        ucInst.grdPVInstaprint.Columns(2).DefaultCellStyle.Font = f
        ucInst.grdPVInstaprint.Columns(2).DefaultCellStyle.Format = "N"
        ucInst.grdPVInstaprint.Columns(2).Width = 100

        ucInst.grdPVInstaprint.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        ucInst.grdPVInstaprint.Columns(3).DefaultCellStyle.Font = f
        ucInst.grdPVInstaprint.Columns(3).Width = 300

        ucInst.grdPVInstaprint.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        ucInst.grdPVInstaprint.Columns(4).DefaultCellStyle.Font = f
        ucInst.grdPVInstaprint.Columns(4).Width = 25

        ucInst.grdPVInstaprint.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        ucInst.grdPVInstaprint.Columns(5).DefaultCellStyle.Font = f
        ucInst.grdPVInstaprint.Columns(5).Width = 25

        ucInst.grdPVInstaprint.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        ucInst.grdPVInstaprint.Columns(6).DefaultCellStyle.Font = f
        ucInst.grdPVInstaprint.Columns(6).Width = 25

        ucInst.grdPVInstaprint.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ucInst.grdPVInstaprint.Columns(7).DefaultCellStyle.Font = f
        ucInst.grdPVInstaprint.Columns(7).DefaultCellStyle.Format = "N"
        ucInst.grdPVInstaprint.Columns(7).Width = 100

        ' The net payment column's style is set only when row 1 of qgTC has a net payment value.
        If Not BlankStringValue(qgTC.GetCellValue(8, 1).ToString) Then
            ucInst.grdPVInstaprint.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ucInst.grdPVInstaprint.Columns(8).DefaultCellStyle.Font = f
            ucInst.grdPVInstaprint.Columns(8).DefaultCellStyle.Format = "N"
            ucInst.grdPVInstaprint.Columns(8).Width = 100
        End If

        ucInst.Width = 10000
        ' Grows the control by 15 pixels for each grid row, the separator row included.
        ucInst.Height = ucInst.Height + (15 * (ucInst.grdPVInstaprint.Rows.Count))
        ucInst.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        ucInst.BackColor = Color.FromArgb(221, 232, 232)

        ccPVLines.AddRow(ucInst)
        ccPVLines.BackColor = Color.FromArgb(184, 177, 163)

        Return ccPVLines.ToString

    End Function

    ''' <summary>
    ''' Empties both the rows and the columns first, so the table's layout is rebuilt on every call.
    ''' The column order must match the cell order that BuildPVTable copies, and the account column
    ''' takes its name from objDistrict.AcctTitle.Trim there as well.
    ''' </summary>
    Private Sub BuildBindPVINSPTable(ByRef gGrid As TELTANORGridNET, ByRef dt As DataTable)
        Dim cols As DataColumnCollection

        dt.Clear()
        dt.Columns.Clear()

        cols = dt.Columns
        cols.Add(objDistrict.AcctTitle.Trim, GetType(String))
        cols.Add(FLDN_PAYMENT, GetType(System.Double))
        cols.Add(FLDN_DESCRIPTION, GetType(System.String))
        cols.Add(FLDN_USETAXFLAG, GetType(System.String))
        cols.Add(FLDN_1099Flag, GetType(System.String))
        cols.Add(FLDN_DISCOUNTFLAG, GetType(System.String))
        cols.Add(FLDN_NETPYMT, GetType(System.Double))
        cols.Add(FLDN_BDGTBALANCE, GetType(System.Double))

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
    ''' Creates the status strip manager only once, then places SplitContainer1 in the space between
    ''' the upper and lower strips, so the strips must be set up before that sizing.
    ''' </summary>
    Private Sub SetUpStatusStrips()
        If _SSManager Is Nothing Then _SSManager = New TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager(Me)

        _SSManager.SetUpStatusStrips(True, True, True, True, True, True, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.CUMULATIVE, _mode)
        _SSManager.DataAccessModePanel.TextAlign = ContentAlignment.TopLeft
        _SSManager.DataAccessModePanel.Enabled = True
        _SSManager.DataAccessModePanel.Visible = True

        StatusStrip1.Dock = DockStyle.Top
        SplitContainer1.Top = _SSManager.UpperStatusStrip.Top + _SSManager.UpperStatusStrip.Height
        SplitContainer1.Height = _SSManager.LowerStatusStrip.Top - SplitContainer1.Top

        ' Mode <> Nothing compares against the enumeration's zero value, so the override suffix
        ' appears only for a mode other than zero.
        If _IsOverrideMode AndAlso Mode <> Nothing Then DisplayMode(Me.Mode, " - Override Mode") Else DisplayMode(Me.Mode, "")

        ' Adds a fixed 20-pixel, right-anchored label named tsiDirty to the upper strip, so the
        ' label can later be found by that name.
        Dim dirtyLabel As ToolStripLabel = CType(_SSManager.UpperStatusStrip.Items.Add(""), ToolStripLabel)
        dirtyLabel.Anchor = AnchorStyles.Right
        dirtyLabel.AutoSize = False
        dirtyLabel.AutoToolTip = False
        dirtyLabel.DisplayStyle = ToolStripItemDisplayStyle.Text
        dirtyLabel.DoubleClickEnabled = False
        dirtyLabel.Name = "tsiDirty"
        dirtyLabel.ToolTipText = "Shows whether a change has been made on the form"
        dirtyLabel.Visible = True
        dirtyLabel.Width = 20

        ' Add the handlers for the MessagePanel - allow the user to click on it and examine the full error message
        AddMessagePanelHandlers()
    End Sub
    ''' <summary>
    ''' AddHandler does not check for an existing subscription, so each call adds one more handler
    ''' for each event. Errors while wiring are ignored.
    ''' </summary>
    Private Sub AddMessagePanelHandlers()
        Try
            ' To allow the user to see the full message a handler is added to call a MessageBox
            AddHandler _SSManager.MessagePanel.Click, AddressOf MessagePanel_Click
            ' To be able to separately copy or clear the message a handler is added
            AddHandler _SSManager.MessagePanel.MouseUp, AddressOf MessagePanel_MouseUp
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Does nothing when there is no message. Otherwise it puts each sentence that ends in a period
    ''' and two spaces on its own line before showing the message.
    ''' </summary>
    Private Sub MessagePanel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim strMessage As String = _SSManager.getStatusMessage
            If strMessage = "" Then Exit Sub
            MessageBox.Show(Replace(strMessage, ".  ", vbCrLf),
                            "Status Message (Press Ctrl+C to Copy)",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information,
                            MessageBoxDefaultButton.Button1,
                            "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore",
                            0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Only a right-click opens the menu. The click point is relative to the panel, so the panel's
    ''' bounds are added to place the menu at the cursor on the owning strip.
    ''' </summary>
    Private Sub MessagePanel_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        Try
            If e.Button <> Windows.Forms.MouseButtons.Right Then Exit Sub
            ' The menu is placed relative to the strip that holds the panel, using the mouse position
            ' from the event offset by the panel's bounds.
            ContextMenuStrip_MessagePanel.Show(_SSManager.MessagePanel.Owner, New Point(e.X + _SSManager.MessagePanel.Bounds.X, e.Y + _SSManager.MessagePanel.Bounds.Y))
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Both menu items are enabled only when a manager exists and it holds a non-empty message.
    ''' </summary>
    Private Sub ContextMenuStrip_MessagePanel_Opening(ByVal sender As Object, ByVal e As CancelEventArgs) Handles ContextMenuStrip_MessagePanel.Opening
        Try
            If _SSManager Is Nothing Then
                cmsMessagePanel_Clear.Enabled = False
                cmsMessagePanel_Copy.Enabled = False
                Exit Sub
            End If
            If _SSManager.getStatusMessage = "" Then
                cmsMessagePanel_Clear.Enabled = False
                cmsMessagePanel_Copy.Enabled = False
                Exit Sub
            End If
            cmsMessagePanel_Clear.Enabled = True
            cmsMessagePanel_Copy.Enabled = True
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Clears the message held by the manager; when no manager exists nothing happens.
    ''' </summary>
    Private Sub cmsMessagePanel_Clear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmsMessagePanel_Clear.Click
        Try
            If _SSManager Is Nothing Then Exit Sub
            _SSManager.clearStatusMessage()
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' The empty-message exit matters because Clipboard.SetText throws on an empty string. The
    ''' clipboard is cleared before the new text is set.
    ''' </summary>
    Private Sub cmsMessagePanel_Copy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmsMessagePanel_Copy.Click
        Dim strMessage As String
        Try
            If _SSManager Is Nothing Then Exit Sub
            strMessage = _SSManager.getStatusMessage
            If strMessage = "" Then Exit Sub
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(strMessage)

        Catch ex As Exception
        End Try
    End Sub

End Class
