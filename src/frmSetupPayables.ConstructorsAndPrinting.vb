' Provides construction, the InstaPrint report and the status-strip behaviour for the payables
' setup form. Every instance constructor chains to the parameterless one, which prepares icons,
' status strips, the fiscal year list and attachment access before a mode or record is applied. A
' shared constructor reads the budget type flag once from the user's security string, and all
' instances share it along with the override flag. InstaPrint text is built as a 93-column report:
' PVHeaderString writes the district, payable and vendor lines, BuildPVTable renders the grid rows
' through ccPVLines, and the audit label text is added last. Navigation handlers move the main
' form's search results grid and ask it to reshow the detail, and the message-panel handlers show,
' copy or clear the current status message.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures

Partial Public Class frmSetupPayables
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region " Class Level Declarations "

    ''' <summary>
    ''' Both permission flags are read from the security manager once per form instance, when its
    ''' fields are initialised; the node check uses the "EP" code.
    ''' </summary>
    Private _ApplicationWritable As Boolean = SystemSecurityManager.IsApplicationWritable()
    Private _NodeWritable As Boolean = SystemSecurityManager.IsNodeWritable("EP")

    Private _AutonumberOn As Boolean = False

    Private _hatchColor As System.Drawing.Color = Color.White
    Private _SaveEnabled As Boolean = True
    Private booAcctError As Boolean = False

    ''' <summary>
    ''' Shared, so one value applies to every instance of this form; when True the override menu
    ''' item is disabled and the status strip shows " - Override Mode" outside neutral mode.
    ''' </summary>
    Private Shared _IsOverrideMode As Boolean = False
    ''' <summary>
    ''' Shared budget type flag, "W" by default; the shared constructor may replace it with "R" or
    ''' "A" from the user's security string.
    ''' </summary>
    Private Shared _BudgetTypeFlagEP As String = "W"

    Private COLACCTLOOKUPINDEX As Integer = 0

#End Region ' Class Level Declarations

#Region " Constructors "

    ''' <summary>
    ''' Every other constructor chains here, so the fiscal year list, cleared fields, status strips
    ''' and attachment buttons exist before a mode or record is set.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        SetupIcons()
        SetUpStatusStrips()

        ' The fiscal year combo is filled here, before ClearForm, so its list is already populated
        ' when the form is cleared.
        PopulateFiscalYears()
        ClearForm()
        OverridePWMenuItem.Enabled = Not _IsOverrideMode

        ' One access check for the EP module drives both the toolbar and the menu attachment
        ' entries, so they are always enabled together.
        attachmentinfo = AttachmentsManager.GetAttachmentAccessForModule(SystemSecurityManager.EP_MODULE)
        tsbAttachments.Enabled = attachmentinfo.HasAccess
        tsmAttachments.Enabled = attachmentinfo.HasAccess

    End Sub

    ''' <summary>
    ''' Runs once, before the class is first used, so the flag is fixed for the life of the
    ''' application.
    ''' </summary>
    Shared Sub New()
        _BudgetTypeFlagEP = "W"
        Try
            Dim user_access As String

            ' Position 54 (index 53) is read, so a missing string or one shorter than 54
            ' characters keeps the default "W".
            If UserSecurityManager.USERSEC_APYPMT.Value Is Nothing OrElse UserSecurityManager.USERSEC_APYPMT.Value.Length < 54 Then
                Return
            End If

            user_access = UserSecurityManager.USERSEC_APYPMT.Value.Substring(53, 1)

            ' Only a non-blank W, R or A is accepted; for example an "R" at position 54 sets the
            ' flag to "R", while a space or "X" keeps "W". Any exception is swallowed and also
            ' leaves the default.
            If String.IsNullOrEmpty(Trim(user_access)) = False AndAlso "WRA".Contains(user_access) Then
                _BudgetTypeFlagEP = user_access
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The mode is stored in _mode before SetFormMode is called with it.
    ''' </summary>
    Public Sub New(ByVal mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE)
        Me.New()

        _mode = mode
        SetFormMode(mode)
    End Sub

    ''' <summary>
    ''' The account column header takes the district's account title in a fixed-width font; if any
    ''' of this fails the error is ignored, so the record is still assigned.
    ''' </summary>
    Public Sub New(ByVal mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE, ByVal [record] As PCL010Manager.PayablesDetail, ByVal FY As String)
        Me.New(mode)
        CurrFY = FY

        With qgPV
            Try
                .GlobalGLDSYSDistrict = MyDistrict
                .Columns("colAcctNumber").HeaderText = MyDistrict.AcctTitle.Trim
                .Columns("colAcctNumber").HeaderCell.Style.Font = New Drawing.Font("Courier New", CSng(9), Drawing.FontStyle.Regular)
                .Columns("colAcctNumber").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            Catch ex As Exception

            End Try
        End With

        ' The record is assigned last, after the mode and the grid's district setup are in place.
        CurrPayablesRecord = [record]
    End Sub

#End Region ' Constructors

#Region " Create Instaprint Methods "

    ''' <summary>
    ''' Produces text such as "EP last updated &lt;date&gt; at &lt;time&gt; by  &lt;id&gt;", with
    ''' two spaces after "by"; a zero date prints "&lt;unknown date&gt;" in place of the date.
    ''' </summary>
    Private Function GetAuditInfo(ByVal auditDate As Date, ByVal auditTime As Integer, ByVal auditID As String) As String
        Dim objStrBuilder As New System.Text.StringBuilder
        With objStrBuilder
            .Append("EP last updated ")
            If isZeroDate(auditDate) = False Then
                .Append(modGlobal.FormatTELTANORDateString(auditDate))
            Else
                .Append("<unknown date>")
            End If
            .Append(" at ")
            .Append(modGlobal.MakeTime(auditTime))
            .Append(" by  ")
            .Append(auditID)
        End With
        Return objStrBuilder.ToString
    End Function

    'Sets up and Displays Instaprint
    Private Sub Instaprint()
        If inpMain.FileSaveLocation Is Nothing OrElse inpMain.FileSaveLocation.Trim = "" Then
            'If no file save directory has been set in the options form, set the directory to be .\InstaPrintData\
            inpMain.FileSaveLocation = Application.StartupPath & "\InstaPrintData\"
        End If
        ' Earlier text is cleared so each showing holds only the current report.
        inpMain.ClearText()
        inpMain.AddLine(InspectDetailString(), 0)
        inpMain.ShowInstaPrint(False)
    End Sub

    ''' <summary>
    ''' Joins the header section, the detail section and, only while the audit label is visible, its
    ''' text on a new line.
    ''' </summary>
    Private Function InspectDetailString() As String
        Dim inspectString As New System.Text.StringBuilder
        inspectString.Append(PVHeaderString())
        PVDetailString()
        inspectString.Append(PVDetailString())
        If lblAuditInfo.Visible Then
            inspectString.AppendLine()
            inspectString.Append(lblAuditInfo.Text)
        End If
        Return inspectString.ToString
    End Function

    ''' <summary>
    ''' Builds the report header 93 characters wide; any exception returns an empty string, so the
    ''' report then begins with the detail section.
    ''' </summary>
    Private Function PVHeaderString() As String
        Dim build_string_PV As New System.Text.StringBuilder
        Dim build_string_HD As New System.Text.StringBuilder
        Dim intStartingPoint As Integer = 0
        Dim strNumSpaces As String = ""
        Try
            build_string_HD.Append("District: ")
            build_string_HD.Append(TELTANORClass.UserDiNo)
            ' Centres the 19-character title: (93 - 19) / 2 = 37, minus what is already written.
            ' For district "123", "District: 123" is 13 characters, giving 24 spaces. If the
            ' district text is long enough to make this negative, PadRight throws and the header
            ' comes back empty.
            intStartingPoint = CInt(((93 - ("Payable Information").Length) / 2)) - (build_string_HD.ToString.Length)
            strNumSpaces = strNumSpaces.PadRight(intStartingPoint, " ")
            build_string_HD.Append(strNumSpaces)
            build_string_HD.Append("Payable Information")
            intStartingPoint = 0
            strNumSpaces = ""
            ' Right-aligns "TELTANOR/OASIS" (14 characters) so the line ends at column 93. With 56
            ' characters already written, 93 - 56 - 14 = 23 spaces.
            intStartingPoint = 93 - (build_string_HD.ToString.Length) - ("TELTANOR/OASIS").Length
            strNumSpaces = strNumSpaces.PadRight(intStartingPoint, " ")
            build_string_HD.Append(strNumSpaces)
            build_string_HD.Append("TELTANOR/OASIS")
            intStartingPoint = 0
            strNumSpaces = ""
            build_string_PV.AppendLine(build_string_HD.ToString)
            build_string_PV.AppendLine()

            build_string_HD = New System.Text.StringBuilder
            build_string_HD.Append("Payable: ")
            build_string_HD.Append(qtbPayablesNumber.Text)
            build_string_HD.Append(" Date: ")
            build_string_HD.Append(qdpInvoiceDate.Text)
            build_string_PV.AppendLine(build_string_HD.ToString)

            build_string_HD = New System.Text.StringBuilder
            build_string_HD.AppendLine()
            build_string_HD.Append("Description: ")
            build_string_HD.Append(qtbDescription.Text)
            intStartingPoint = 69 - (build_string_HD.ToString.Length)

            build_string_PV.AppendLine(build_string_HD.ToString)

            build_string_HD = New System.Text.StringBuilder
            build_string_HD.AppendLine()
            build_string_HD.Append("Vendor No/Address: ")
            ' The vendor number, address and hold message are added only when a vendor number is
            ' present; otherwise the label stands alone.
            If VendorNumber <> "" Then build_string_HD.Append(VendorNumber & "/" & VendorAddress & " " & UcVendorDisplay1.VendorHoldMessage)
            build_string_PV.AppendLine(build_string_HD.ToString)

            build_string_HD = New System.Text.StringBuilder
            build_string_PV.AppendLine(build_string_HD.ToString)

            build_string_HD = New System.Text.StringBuilder
            build_string_PV.AppendLine(build_string_HD.ToString)

            build_string_HD = New System.Text.StringBuilder
            'Add Name/Addresses
            Dim strVNameArry() As String
            Dim strVAddressArry() As String

            ' Both blocks are split on CRLF into lines; the name and remit lines are then printed
            ' side by side, one output line per index.
            strVNameArry = Split(UcVendorDisplay1.VendorName, vbCrLf)
            strVAddressArry = Split(UcVendorDisplay1.VendorRemitName, vbCrLf)
            strNumSpaces = Space(15)
            build_string_HD.Append(strNumSpaces)
            build_string_HD.Append("Vendor name/address")
            strNumSpaces = Space(20)
            build_string_HD.Append(strNumSpaces)
            build_string_HD.Append("Remit name/address")
            build_string_PV.AppendLine(build_string_HD.ToString)
            build_string_HD = New System.Text.StringBuilder
            strNumSpaces = Space(8)
            build_string_HD.Append(strNumSpaces)
            build_string_HD.Append(strVNameArry(0))
            ' The vendor column starts at column 8 and is padded to 40 characters, so the remit
            ' column starts at column 48. A name line longer than 40 characters gets no padding,
            ' so the remit line follows it directly.
            intStartingPoint = Math.Max(0, 40 - (strVNameArry(0).Length))
            strNumSpaces = Space(intStartingPoint)
            build_string_HD.Append(strNumSpaces)
            build_string_HD.Append(strVAddressArry(0))
            build_string_PV.AppendLine(build_string_HD.ToString)

            build_string_HD = New System.Text.StringBuilder
            If UBound(strVNameArry) >= 1 Then
                strNumSpaces = Space(8)
                build_string_HD.Append(strNumSpaces)
                build_string_HD.Append(strVNameArry(1))
            End If
            If UBound(strVAddressArry) >= 1 Then
                If UBound(strVNameArry) >= 1 Then
                    ' For example, an 11-character name line gets 29 spaces, so the remit text
                    ' starts at 8 + 11 + 29 = 48.
                    intStartingPoint = Math.Max(0, 40 - (strVNameArry(1).Length))
                Else
                    intStartingPoint = 48
                End If
                strNumSpaces = Space(intStartingPoint)
                build_string_HD.Append(strNumSpaces)
                build_string_HD.Append(strVAddressArry(1))
            End If
            build_string_PV.AppendLine(build_string_HD.ToString)

            build_string_HD = New System.Text.StringBuilder
            If UBound(strVNameArry) >= 2 Then
                strNumSpaces = Space(8)
                build_string_HD.Append(strNumSpaces)
                build_string_HD.Append(strVNameArry(2))
            End If
            If UBound(strVAddressArry) >= 2 Then
                If UBound(strVNameArry) >= 2 Then
                    intStartingPoint = Math.Max(0, 40 - (strVNameArry(2).Length))
                Else
                    intStartingPoint = 48
                End If
                strNumSpaces = Space(intStartingPoint)
                build_string_HD.Append(strNumSpaces)
                build_string_HD.Append(strVAddressArry(2))
            End If
            build_string_PV.AppendLine(build_string_HD.ToString)

            build_string_HD = New System.Text.StringBuilder
            If UBound(strVNameArry) >= 3 Then
                strNumSpaces = Space(8)
                build_string_HD.Append(strNumSpaces)
                build_string_HD.Append(strVNameArry(3))
            End If
            If UBound(strVAddressArry) >= 3 Then
                If UBound(strVNameArry) >= 3 Then
                    intStartingPoint = Math.Max(0, 40 - (strVNameArry(3).Length))
                Else
                    intStartingPoint = 48
                End If
                strNumSpaces = Space(intStartingPoint)
                build_string_HD.Append(strNumSpaces)
                build_string_HD.Append(strVAddressArry(3))
            End If
            build_string_PV.AppendLine(build_string_HD.ToString)

            build_string_HD = New System.Text.StringBuilder
            If UBound(strVNameArry) >= 4 Then
                strNumSpaces = Space(8)
                build_string_HD.Append(strNumSpaces)
                build_string_HD.Append(strVNameArry(4))
            End If
            If UBound(strVAddressArry) >= 4 Then
                If UBound(strVNameArry) >= 4 Then
                    intStartingPoint = Math.Max(0, 40 - (strVNameArry(4).Length))
                Else
                    intStartingPoint = 48
                End If
                strNumSpaces = Space(intStartingPoint)
                build_string_HD.Append(strNumSpaces)
                build_string_HD.Append(strVAddressArry(4))
            End If
            build_string_PV.AppendLine(build_string_HD.ToString)
            ' A rule of 93 underscores separates the vendor block from the table.
            build_string_PV.AppendLine("".PadRight(93, "_"))
            build_string_HD = New System.Text.StringBuilder
            ' Only column 1 of the first grid row is checked; if it is blank, the centred message
            ' is written in place of the table.
            If Not CoreRoutines.BlankStringValue(qgPV.GetCellValue(1, 0).ToString) Then
                build_string_HD.Append(BuildPVTable())
            Else
                ' "***No Payables Records***" is 25 characters: 46.5 - 12.5 = 34 spaces centre it
                ' in 93 columns.
                intStartingPoint = CInt(46.5 - ("***No Payables Records***").Length / 2)
                strNumSpaces = Space(intStartingPoint)
                build_string_HD.Append(strNumSpaces)
                build_string_HD.Append("***No Payables Records***")
            End If
            build_string_PV.AppendLine(build_string_HD.ToString)
        Catch ex As Exception
            PVHeaderString = ""
            Exit Function
        End Try
        PVHeaderString = build_string_PV.ToString
    End Function

    ''' <summary>
    ''' Copies every row of qgPV (columns 1, 2 and 3: account, amount, status) into a new table
    ''' bound to a fresh InstaPrint grid, styles that grid, and returns the text of ccPVLines after
    ''' placing the grid in it.
    ''' </summary>
    Private Function BuildPVTable() As String
        'Grid Table Setup

        Dim ucPVInstaprint1 As New ucPVInstaprint
        Dim dt As New DataTable

        Dim instaprintmonofont As New Drawing.Font("Courier New", CSng(8))
        ucPVInstaprint1.grdPVInstaprint.ClearGrid()

        Dim rowAA As DataRow
        ' Creates the three columns and binds the table first, so NewRow below has the account,
        ' amount and status columns.
        BuildBindPVINSPTable(ucPVInstaprint1.grdPVInstaprint, dt)
        For i As Integer = 0 To qgPV.RowCount - 1
            rowAA = dt.NewRow
            ' A cell that fails to read leaves the rest of that row empty, but the row is still
            ' added.
            Try
                rowAA(MyDistrict.AcctTitle.Trim()) = qgPV.GetCellValue(1, i).ToString
                ' The amount is formatted with the "#,##0.00" pattern and prefixed with a dollar
                ' sign.
                rowAA(STR_Amount) = "$" & FormatNumericString(qgPV.GetCellValue(2, i).ToString, "#,##0.00")
                rowAA(STR_Status) = qgPV.GetCellValue(3, i).ToString
            Catch ex As Exception

            End Try

            dt.Rows.Add(rowAA)
        Next i

        ' An empty row is appended after the data rows; the next lines give it a height of 3 and
        ' black colour so it acts as a closing rule.
        rowAA = dt.NewRow
        dt.Rows.Add(rowAA)

        Dim rowHeightDictionary1 As New Dictionary(Of Integer, Integer)
        Dim rowColorDictionary As New Dictionary(Of Integer, System.Drawing.Color)
        Dim rowFontDictionary As New Dictionary(Of Integer, System.Drawing.Font)

        Dim newFont As System.Drawing.Font

        newFont = New Drawing.Font("Courier New", CSng(8), Drawing.FontStyle.Bold)
        ' Rows.Count - 1 is the empty row just added, because user row adding is turned off and no
        ' new-row placeholder follows it.
        rowHeightDictionary1(ucPVInstaprint1.grdPVInstaprint.Rows.Count - 1) = 3

        rowColorDictionary(ucPVInstaprint1.grdPVInstaprint.Rows.Count - 1) = Color.Black
        ucPVInstaprint1.SetRowHeights(rowHeightDictionary1)
        ucPVInstaprint1.SetRowColors(rowColorDictionary)
        ucPVInstaprint1.grdPVInstaprint.HeaderFont = instaprintmonofont
        ucPVInstaprint1.grdPVInstaprint.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        ucPVInstaprint1.grdPVInstaprint.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        ucPVInstaprint1.grdPVInstaprint.Columns(0).DefaultCellStyle.Font = instaprintmonofont
        ucPVInstaprint1.grdPVInstaprint.Columns(0).Width = 300
        ucPVInstaprint1.grdPVInstaprint.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        ucPVInstaprint1.grdPVInstaprint.Columns(1).DefaultCellStyle.Font = instaprintmonofont
        ucPVInstaprint1.grdPVInstaprint.Columns(1).DefaultCellStyle.Format = "N"

        ucPVInstaprint1.grdPVInstaprint.Columns(1).Width = 100
        ucPVInstaprint1.grdPVInstaprint.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        ucPVInstaprint1.grdPVInstaprint.Columns(2).DefaultCellStyle.Font = instaprintmonofont
        ucPVInstaprint1.grdPVInstaprint.Columns(2).HeaderText = "Status"
        ucPVInstaprint1.grdPVInstaprint.Columns(2).Width = 300

        ucPVInstaprint1.Width = 10000
        ' The control grows by 15 pixels per grid row, including the closing row, so every row
        ' fits.
        ucPVInstaprint1.Height += (15 * (ucPVInstaprint1.grdPVInstaprint.Rows.Count))
        ucPVInstaprint1.Anchor = AnchorStyles.Left + AnchorStyles.Right + AnchorStyles.Top
        ucPVInstaprint1.BackColor = System.Drawing.Color.FromArgb(CType(221, Byte), CType(232, Byte), CType(232, Byte))

        ' ccPVLines is cleared first, so it holds only this table when its text is returned.
        ccPVLines.Clear()
        ccPVLines.AddRow(ucPVInstaprint1)
        ccPVLines.BackColor = System.Drawing.Color.FromArgb(CType(184, Byte), CType(177, Byte), CType(163, Byte))

        Return ccPVLines.ToString()

    End Function

    ''' <summary>
    ''' Writes the pay voucher table when qgPV has any rows; otherwise it writes a centred message.
    ''' </summary>
    Private Function PVDetailString() As String

        Dim buildPV As New System.Text.StringBuilder
        Dim startingPoint As Integer = 0
        If qgPV.RowCount > 0 Then
            buildPV.Append(BuildPVTable())
        Else
            ' "***No Pay Voucher Records***" is 28 characters: 46.5 - 14 = 32.5, which CInt rounds
            ' to the even 32.
            startingPoint = CInt(46.5 - ("***No Pay Voucher Records***").Length / 2)
            buildPV.Append(Space(startingPoint))
            buildPV.AppendLine("***No Pay Voucher Records***")
        End If
        Return buildPV.ToString
    End Function

    ''' <summary>
    ''' Resets the table, its columns and the grid, then defines three string columns. Their names
    ''' (district account title, STR_Amount, STR_Status) must match the keys BuildPVTable writes to,
    ''' or those assignments fail and leave cells empty.
    ''' </summary>
    Private Sub BuildBindPVINSPTable(ByRef gGrid As TELTANORSystem.GUI.Controls.TELTANORGridNET, ByRef dt As DataTable)
        dt.Clear()
        dt.Columns.Clear()
        gGrid.ClearGrid()

        With dt
            .Columns.Add(MyDistrict.AcctTitle.Trim, System.Type.GetType("System.String"))
            .Columns.Add(STR_Amount, System.Type.GetType("System.String"))
            .Columns.Add(STR_Status, System.Type.GetType("System.String"))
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
    ''' One handler serves the four toolbar buttons and the four menu items; the action comes from
    ''' the sender's Name, not from which event fired.
    ''' </summary>
    Private Sub GoToRecord(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbFirst.Click, tsbPrevious.Click, tsbNext.Click, tsbLast.Click, FirstRecordMenuItem.Click, PreviousRecordMenuItem.Click, NextRecordMenuItem.Click, LastRecordMenuItem.Click

        Dim text As String = Nothing
        If sender.GetType Is GetType(ToolStripButton) Then
            text = CType(sender, ToolStripButton).Name
        Else
            text = CType(sender, ToolStripMenuItem).Name
        End If
        ' The checks run in order First, Previous, Next; any name matching none of them is treated
        ' as Last.
        If text.Contains("First") Then text = "First" Else If text.Contains("Previous") Then text = "Previous" Else If text.Contains("Next") Then text = "Next" Else text = "Last"
        Dim currentRow As Integer = 0
        Dim gotoRow As Integer = 0
        Dim lastRow As Integer

        Try
            ' If the current row cannot be read, navigation works from row 0.
            currentRow = EntryPoint._mainForm.ctlSearchPayablesResults.qgResults.GetCurrentRow
        Catch ex As Exception

        End Try
        lastRow = EntryPoint._mainForm.ctlSearchPayablesResults.qgResults.RowCount

        Select Case text
            Case "First"
                gotoRow = 0
            Case "Previous"
                ' Previous on row 0 leaves gotoRow at 0, equal to the current row, so nothing
                ' happens.
                If currentRow > 0 Then gotoRow = currentRow - 1
            Case "Next"
                ' Next on the last row keeps the current row, so it does not wrap around.
                If currentRow < lastRow - 1 Then gotoRow = currentRow + 1 Else gotoRow = currentRow
            Case "Last"
                ' With no results, lastRow - 1 is -1, so the move is attempted and its failure is
                ' swallowed by the catch below.
                gotoRow = lastRow - 1
        End Select

        ' The grid moves, and the detail is reshown through the search results control, only when
        ' the target differs from the current row.
        If currentRow <> gotoRow Then
            Try
                EntryPoint._mainForm.ctlSearchPayablesResults.qgResults.GoToRow(gotoRow)
                EntryPoint._mainForm.ctlSearchPayablesResults.ShowPayablesDetail()
            Catch ex As Exception

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Only the four toolbar buttons change; the matching menu items keep their state.
    ''' </summary>
    Private Sub EnableDisableNavigation(ByVal enable As Boolean)
        tsbFirst.Enabled = enable
        tsbPrevious.Enabled = enable
        tsbNext.Enabled = enable
        tsbLast.Enabled = enable
    End Sub

#End Region ' Create Instaprint Methods

#Region " StatusStrip Methods "

    ''' <summary>
    ''' Lists every year from 1990 up to the later of the current year and the user's year, then
    ''' selects the user's year by offset; a user year 15 years after 1990 selects index 15. The
    ''' combo is filled but hidden.
    ''' </summary>
    Private Sub PopulateFiscalYears()
        Dim maxYear As Integer = Year(Now)
        Dim minYear As Integer = 1990
        Dim utilYear As Integer = CInt(modGlobal.GetFullYear(TELTANORClass.UserYear))
        If utilYear > maxYear Then
            maxYear = utilYear
        End If
        With Me.tcbFY
            .Items.Clear()
            For i As Integer = minYear To maxYear
                .Items.Add(i.ToString)
            Next
            .SelectedIndex = utilYear - minYear
            .Visible = False
        End With
    End Sub

    ''' <summary>
    ''' A non-numeric year falls back to the user's year; a year outside the list raises an error
    ''' that is swallowed, so the selection stays unchanged.
    ''' </summary>
    Private Sub SelectFiscalYear(ByVal fy As String)
        Try
            With Me.tcbFY
                Dim minYear As Integer = 1990
                If Not IsNumeric(fy) Then fy = TELTANORClass.UserYear
                .SelectedIndex = CInt(modGlobal.GetFullYear(fy)) - minYear
            End With
        Catch ex As Exception

        End Try
    End Sub

    Private Sub SetUpStatusStrips()
        ' The manager is created only if none exists, so later calls reuse the same one.
        If _SSManager Is Nothing Then _SSManager = New TELTANORStatusStripManager(Me)

        _SSManager.SetUpStatusStrips(TELTANORStatusStripManager.SS_ACCESS_MODE, _
                                     TELTANORStatusStripManager.SS_DATABASE_NAME, _
                                     TELTANORStatusStripManager.SS_DIVISION, _
                                     TELTANORStatusStripManager.SS_FUND, _
                                     TELTANORStatusStripManager.SS_ACCOUNT, _
                                     TELTANORStatusStripManager.SS_USER, _
                                     TELTANORStatusStripManager.SS_YEAR, _
                                     TELTANORStatusStripManager.SS_FORM_TIP, _
                                     TELTANORStatusStripManager.SS_USER_MESSAGES, _
                                     TELTANORStatusStripManager.USE_CENTER_STATUS_STRIP, _
                                     Mode)

        ' The override suffix is shown only when the shared override flag is set and the form is
        ' not in neutral mode.
        If _IsOverrideMode = True AndAlso Me.Mode <> TELTANOREnumerations.DATA_FORM_MODE.FORM_NEUTRAL_MODE Then
            DisplayMode(Mode, " - Override Mode")
        Else
            DisplayMode(Mode, "")
        End If

        _SSManager.DataAccessModePanel.TextAlign = ContentAlignment.TopLeft

        ' Adds a 20-pixel, text-only item named tsiDirty to the upper strip, reserved for showing
        ' whether the form has changes.
        Dim tsiDirty As System.Windows.Forms.ToolStripLabel = CType(_SSManager.UpperStatusStrip.Items.Add(""), System.Windows.Forms.ToolStripLabel)
        tsiDirty.Anchor = System.Windows.Forms.AnchorStyles.Right
        tsiDirty.AutoSize = False
        tsiDirty.AutoToolTip = False
        tsiDirty.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        tsiDirty.DoubleClickEnabled = False
        tsiDirty.Name = "tsiDirty"
        tsiDirty.ToolTipText = "Shows whether a change has been made on the form"
        tsiDirty.Visible = True
        tsiDirty.Width = 20

        ' The panel handlers are attached only after the manager and its message panel exist.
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
    ''' Shows the current status message in a dialog, with each ".  " turned into a line break, so
    ''' "Saved.  Record updated" appears on two lines; an empty message shows nothing.
    ''' </summary>
    Private Sub MessagePanel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Dim ssMessage As String = _SSManager.getStatusMessage
            If ssMessage = "" Then
                Return
            End If

            'Does not use ShowUserMessage so as not to overwrite the current status message (it already has what CoreMessagingConstants.REPEAT_LAST_MESSAGE should repeat)
            MessageBox.Show(Replace(ssMessage, ".  ", vbCrLf), "Status Message (Press Ctrl+C to Copy)", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only a right click opens the menu, and the panel's bounds are added to the click point so
    ''' the menu opens at the cursor within the panel's owner strip.
    ''' </summary>
    Private Sub MessagePanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Me.ContextMenuStrip_MessagePanel.Show(_SSManager.MessagePanel.Owner, New Point(e.X + _SSManager.MessagePanel.Bounds.X, e.Y + _SSManager.MessagePanel.Bounds.Y))
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clear and Copy are enabled only when a manager exists and holds a non-empty message.
    ''' </summary>
    Private Sub ContextMenuStrip_MessagePanel_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip_MessagePanel.Opening
        Try
            If (_SSManager Is Nothing) Then
                Me.cmsMessagePanel_Clear.Enabled = False
                Me.cmsMessagePanel_Copy.Enabled = False

                Return
            End If
            If _SSManager.getStatusMessage() = "" Then
                Me.cmsMessagePanel_Clear.Enabled = False
                Me.cmsMessagePanel_Copy.Enabled = False
            Else
                Me.cmsMessagePanel_Clear.Enabled = True
                Me.cmsMessagePanel_Copy.Enabled = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmsMessagePanel_Clear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsMessagePanel_Clear.Click
        Try
            If (_SSManager Is Nothing) Then Return
            _SSManager.clearStatusMessage()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmsMessagePanel_Copy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsMessagePanel_Copy.Click
        Try
            If (_SSManager Is Nothing) Then Return

            Dim message As String = _SSManager.getStatusMessage()
            ' Returning on an empty message matters because Clipboard.SetText throws on an empty
            ' string, and the clipboard is left as it was.
            If message = "" Then Return
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(message)
        Catch ex As Exception

        End Try
    End Sub

#End Region ' StatusStrip Methods

End Class
