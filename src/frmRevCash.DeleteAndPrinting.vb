' Deletes the revenue/cash record shown on this form through the main form's search-results grid,
' fills the warrant and 1099 pick lists, computes use tax for a payment detail record, and builds
' the plain-text report that Instaprint displays. Deletion only works through the main form: the
' transaction number is found in its results, that row is made current, and its DeleteRC runs. The
' form closes only when the form-level lngReturnStat equals 3 afterwards. For printing, Instaprint
' calls InspectDetailString, which joins PVHeaderString and PVDetailString. Both of those lay text
' out on a 93-column page, and both embed the grid produced by BuildPVTable.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports System.Text
Imports TELTANORSystem
Imports TELTANORSystem.Controls
Imports TELTANORSystem.Databases
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.Utility
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass

Imports CybeLia.PVManager
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports CybeLia.GlobalServerCalls
Imports CybeLia.EntryPoint
Imports CybeLia.modGlobal

Imports CybeLia.UserSecurityManager


Partial Public Class frmRevCash
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region "Form level Declarations"

    ''' <summary>
    ''' Column names for the print DataTable, also used as the header text of its third grid column.
    ''' </summary>
    Private Const STR_Amount As String = "Amount"
    Private Const STR_Status As String = "Status"

    ' Hold Message Stuff

#End Region

#Region " Menu Control Methods"

#Region "cmdDelete"

    ''' <summary>
    ''' When deleting the Rev/Cash we have to go on the main grid and delete the record and then
    ''' close this form
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cmdDelete()
        ' Asks whether the user wants to delete the Rev\Cash being viewed
        Dim iResponse As DialogResult
        iResponse = _
          MessageBox.Show("Do you want to delete RC #" & qtbTNXNo.Text.Trim & "?", "Confirm Delete", _
                          MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        ' Any answer other than Yes, including closing the dialog, leaves everything unchanged.
        If iResponse <> DialogResult.Yes Then
            Exit Sub
        End If

        ' get the index of the item in the search results
        Dim intIndex As Integer = _mainForm.ucRevCashPaymentsResults.GetRowIndex(qtbTNXNo.Text.Trim)
        ' A negative index means the transaction is not in the main form's current results, so
        ' there is no row that DeleteRC could act on.
        If intIndex < 0 Then
            MessageBox.Show("This transaction number (" & qtbTNXNo.Text.Trim & ") cannot be found in the search results on the main dialog." & vbNewLine & "Please search for the transaction you wish to delete.", "Delete RC", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        ' Menu, toolbar and split container stay disabled until the Finally block below, so the
        ' user cannot start another action while the delete runs. A failure here is ignored so
        ' that the delete still goes ahead.
        Try
            MenuStrip1.Enabled = False
            tsPVInfo.Enabled = False
            SplitContainer1.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            DisplayStatus("deleting RC #" & qtbTNXNo.Text.Trim & ", please wait ...")
        Catch ex As Exception
        End Try
        ' GoToRow has to run before DeleteRC, because DeleteRC acts on the main grid's current
        ' row. Exceptions are swallowed, so a failed delete is detected only through lngReturnStat
        ' below.
        Try
            _mainForm.ucRevCashPaymentsResults.qgResults.GoToRow(intIndex)
            _mainForm.ucRevCashPaymentsResults.DeleteRC()
        Catch ex As Exception
        Finally
            ' Both forms show strStatusMessage, and the controls are re-enabled whether or not the
            ' delete threw.
            DisplayStatus(strStatusMessage)
            _mainForm.DisplayStatus(strStatusMessage, "", False, False)
            MenuStrip1.Enabled = True
            tsPVInfo.Enabled = True
            SplitContainer1.Enabled = True
            Me.Cursor = Cursors.Default
        End Try


        ' Close this Form if the delete was successful

        If lngReturnStat = 3 Then
            ' Only a return status of 3 reaches here. _FormIsClosing is set before Close, and the
            ' main-form calls after Close still run within this sub.
            _FormIsClosing = True
            DisplayStatus(strStatusMessage & " closing ...")
            Me.Close()

            'its ok to clear the main form's results as it will be refilled with the search aftre the delete
            _mainForm.searchAfterDelete = True
            _NeedASearch = True
            _mainForm.searchAfterDelete = False
            _mainForm.RCDeleteButton()
        End If
    End Sub
#End Region

#End Region

#Region "Util Methods"

    ''' <summary>
    ''' Warrants are fetched for the user's district, year, this form's transaction type and the RC
    ''' header number. The list is cleared and the extra info is reset to placeholders before
    ''' anything is added, so an empty or Nothing result leaves an empty list.
    ''' </summary>
    Private Sub PopulateWarrantNumbers()
        Dim dicWarrants As Dictionary(Of String, WarrantInfo) = GetWarrants(_MySocketProxy, New GetWarrantsRequestBuffer(UserDiNo, UserYear, _TnxType, _RCData._RevCashRCHeaderData.RevCashRCHeader.No))
        With Me.qcbWarrantNo
            .Clear()
            Me.DisplayExtraInfo("not supplied", qcbWarrantNo.Text, "not supplied", "not supplied")
            If Not dicWarrants Is Nothing AndAlso dicWarrants.Count > 0 Then
                For Each wi As KeyValuePair(Of String, WarrantInfo) In dicWarrants
                    Dim wiValue As String = wi.Key
                    Dim wiText As String = wi.Value.ToString
                    ' An entry is listed only when both its key and its text are non-blank. The
                    ' text is shown and the key is stored as the item value.
                    If Not String.IsNullOrEmpty(Trim(wiValue)) AndAlso Not String.IsNullOrEmpty(Trim(wiText)) Then
                        ' Adds the warrants into the list with their date
                        .AddItem(wi.Value.ToString, wi.Key)

                    End If

                Next

                ' Selecting the first warrant makes qcbWarrantNo.Text non-empty, so the second
                ' DisplayExtraInfo call shows that warrant instead of the blank used above.
                If .ListCount > 0 Then
                    .SelectedIndex = 0
                End If
                Me.DisplayExtraInfo("not supplied", qcbWarrantNo.Text, "not supplied", "not supplied")
            End If
        End With

    End Sub

    ''' <summary>
    ''' Rebuilds the 1099 combo column's choices. There is always a leading blank choice, then each
    ''' non-space character of the vendor's 1099 flags, then N and Y if missing. For flags "A B" the
    ''' list is " ", "A", "B", "N", "Y". Repeated characters other than N or Y are added twice.
    ''' </summary>
    Private Sub Populate1099Flags()
        With CType(qgPV.Columns(COLN_1099), DataGridViewComboBoxColumn)
            Try
                .Items.Clear()
            Catch ex As Exception
            End Try

            ' The single space is the blank choice, listed first.
            .Items.Add(Space(1))
            _currVendorHoldMessageInfo = UcVendorDisplay1.GetCurrVendorHoldMessageInfo(_MySocketProxy, UserDiNo, UserYear)

            Dim flags As String
            flags = UcVendorDisplay1.The1099stuff

            ' The comparison c > " "c drops spaces and every character that sorts before a space.
            For Each c As Char In flags.ToCharArray
                If c > " "c Then
                    .Items.Add(c.ToString)
                End If
            Next

            If Not .Items.Contains("N") Then
                .Items.Add("N")
            End If
            If Not .Items.Contains("Y") Then
                .Items.Add("Y")
            End If

        End With
    End Sub
    ''' <summary>
    ''' Computes the use tax rate, amount and accounts of a payment detail record
    ''' </summary>
    ''' <remarks>
    ''' If the utax flag is Y the default tax rate is used.
    ''' If the utax flag is 1 or 2 and the vendor the payment is to has that utax rate (utax rate 1 or 2 &lt;&gt; 0) then
    ''' that rate and the vendor's utax accounts are used for the pv.
    ''' </remarks>
    Private Sub ComputeUTax(ByRef DetailRec As PVDetailRecord)

        ' The record is edited through the local detail and only stored back into DetailRec.Value
        ' at the end of the method.
        Dim detail As TELTANORSystem.Databases.GLDSYS.D_AP_DETAIL = DetailRec.Value
        With detail
            .ApdtUTrate = 0
            .ApdtUAmount = 0

            ' Rate, amount and both accounts start at zero. Flag N, or any flag other than Y, 1 or
            ' 2, therefore ends with no use tax.
            .ApdtUOb2 = "00000000"
            .ApdtUOb4 = "00000000"

            ' The default rate is fetched for every flag except N, because the 1/2 branch also
            ' uses it in its second amount formula.
            If .ApdtUFlag <> "N" Then
                Dim dblDefaultTaxRate As Double
                '               the normal utaxation takes place here ONLY when the default utax flag is read here

                dblDefaultTaxRate = GetDefaultTaxRate_PXENCM(_MySocketProxy, UserDiNo)

                If .ApdtUFlag = "Y" Then
                    .ApdtUTrate = dblDefaultTaxRate
                    ' Plain percentage: at a default rate of 6 and an amount of 200, the use tax
                    ' is 6 * 200 / 100 = 12.
                    .ApdtUAmount = (.ApdtUTrate * .ApdtAmount) / 100
                    Dim optionRecord As CSSFOptionRecord = GetCSSFOptionRecord(_MySocketProxy)
                    ' If the option record cannot be read, the accounts stay "00000000" and the
                    ' computed rate and amount are kept.
                    Try
                        .ApdtUOb4 = optionRecord.Value.UtLiabOb
                        .ApdtUOb2 = optionRecord.Value.UtLiabSo
                    Catch ex As Exception
                    End Try
                    ' entry-picked utax in effect here
                ElseIf .ApdtUFlag = "1" OrElse .ApdtUFlag = "2" Then
                    ' The rate stays 0 unless the vendor supplies a nonzero rate for the chosen
                    ' slot, and a rate of 0 gives an amount of 0 under either formula.
                    .ApdtUTrate = 0

                    Dim optionRecord As CSSFOptionRecord = GetCSSFOptionRecord(_MySocketProxy)
                    Try
                        .ApdtUOb4 = optionRecord.Value.UtLiabOb
                        .ApdtUOb2 = optionRecord.Value.UtLiabSo

                    Catch ex As Exception

                    End Try

                    ' see if the vendor of this payment has a pre-determined utax rate
                    If Not BlankStringValue(UcVendorDisplay1.VendorNumber) Then
                        ' Flag 1 uses the vendor's first rate slot and UTOb1/UTSo1, and flag 2
                        ' uses the second slot and UTOb2/UTSo2. Either one replaces the
                        ' option-record accounts only when that slot's rate is nonzero.
                        If .ApdtUFlag = "1" And CurrVendorRecord.Value.UTaxRate(0) <> 0 Then
                            .ApdtUTrate = CurrVendorRecord.Value.UTaxRate(0)
                            .ApdtUOb4 = CurrVendorRecord.Value.UTOb1
                            .ApdtUOb2 = CurrVendorRecord.Value.UTSo1
                        ElseIf .ApdtUFlag = "2" And CurrVendorRecord.Value.UTaxRate(1) <> 0 Then

                            .ApdtUTrate = CurrVendorRecord.Value.UTaxRate(1)
                            .ApdtUOb4 = CurrVendorRecord.Value.UTOb2
                            .ApdtUOb2 = CurrVendorRecord.Value.UTSo2

                        Else
                            ' no utax is applied
                        End If
                    End If

                    ' With the switch on, the tax is a plain percentage of the amount. Otherwise
                    ' the amount is first divided by 1 plus the difference between the default and
                    ' chosen rates.
                    If USERSEC_APYUTX.APYUTXSwitch Then
                        .ApdtUAmount = (.ApdtUTrate * .ApdtAmount) / 100
                    Else
                        ' Example: with a default rate of 8, a vendor rate of 6 and an amount of
                        ' 102, the tax is 0.06 * (102 / 1.02) = 6.
                        .ApdtUAmount = (.ApdtUTrate / 100) * (.ApdtAmount / (1 + (dblDefaultTaxRate - .ApdtUTrate) / 100))
                    End If

                End If

            End If
        End With
        ' Stores the edited values back into the caller's record, which is passed ByRef.
        DetailRec.Value = detail
    End Sub

#End Region

#Region " Instaprint "
    ''' <summary>
    ''' If no save location is set, the InstaPrintData folder under the application startup path is
    ''' used. The whole report is added as a single text line at position 0 before the viewer is
    ''' shown.
    ''' </summary>
    Private Sub Instaprint()
        Dim strMessPrompt As String

        If inpMain.FileSaveLocation Is Nothing OrElse inpMain.FileSaveLocation.Trim = "" Then
            inpMain.FileSaveLocation = System.Windows.Forms.Application.StartupPath & "\InstaPrintData\"
        End If
        inpMain.ClearText()

        ' have to build the entire output as one long string for TELTANORInstaprint
        strMessPrompt = InspectDetailString()

        inpMain.AddLine(strMessPrompt, 0)

        ' show the modal browser/printer form -- which must be done by the parent form
        inpMain.ShowInstaPrint(False)
    End Sub

    ''' <summary>
    ''' The report is the header text, then the detail text, then the audit label text on its own
    ''' line, but only when that label is visible.
    ''' </summary>
    Private Function InspectDetailString() As String
        'Creates a strign to put within the INSPECT file

        Dim strBuildString As New StringBuilder
        Dim strFromSelect As String

        strBuildString.Append(PVHeaderString)

        strFromSelect = PVDetailString()

        strBuildString.Append(PVDetailString)
        If lblAuditInfo.Visible = True Then
            strBuildString.AppendLine()
            strBuildString.Append(lblAuditInfo.Text)
        End If

        Return strBuildString.ToString
    End Function

    ''' <summary>
    ''' Builds the PV grid text when qgPV has rows. Otherwise it prints a centred placeholder line.
    ''' </summary>
    Private Function PVDetailString() As String
        Dim detailText As New StringBuilder
        Dim intAddSpace As Integer = 0

        ' Builds the PV Table which has the account, and amount information
        If qgPV.RowCount > 0 Then
            detailText.Append(Me.BuildPVTable())
        Else
            ' Centers the none
            intAddSpace = CInt((46.5 - CDbl("***No Pay Voucher Records***".Length) / 2))
            ' The placeholder is 28 characters long, so the padding is CInt(46.5 - 14) =
            ' CInt(32.5), which rounds to even and gives 32 spaces; the text is centred on a
            ' 93-column page.
            detailText.Append(Space(intAddSpace))
            detailText.AppendLine("***No Pay Voucher Records***")
        End If


        Return detailText.ToString
    End Function

    ''' <summary>
    ''' Produces the report heading on a 93-column page: a title line, then description and vendor
    ''' lines, then five rows of vendor and remit names side by side, then an underscore rule and
    ''' the PV table. Any exception makes the whole heading an empty string.
    ''' </summary>
    Private Function PVHeaderString() As String
        ' Creates the String which is used for Instaprint, and for the Inspect file


        Dim buildString As New StringBuilder
        Dim strBuildLIne As New StringBuilder
        Dim paddingLength As Integer = 0
        Dim paddingstring As String = ""

        Try

            strBuildLIne.Append("District: ")
            strBuildLIne.Append(TELTANORClass.UserDiNo)
            ' "Payable Information" has 19 characters, so it begins at column (93 - 19) / 2 = 37.
            ' For district "01", "District: 01" is 12 characters and gets 25 spaces of padding. A
            ' negative padding makes PadRight throw, which is caught below.
            paddingLength = CInt(((93 - "Payable Information".Length) / 2)) - strBuildLIne.ToString.Length
            paddingstring = paddingstring.PadRight(paddingLength, " "c)
            strBuildLIne.Append(paddingstring)
            strBuildLIne.Append("Payable Information")

            paddingLength = 0
            paddingstring = ""

            ' Right-aligns the 14-character "TELTANOR/OASIS" so the line ends at column 93. In the
            ' example above the line is 56 characters long, so it gets 23 spaces of padding.
            paddingLength = (93 - strBuildLIne.ToString.Length) - "TELTANOR/OASIS".Length
            paddingstring = paddingstring.PadRight(paddingLength, " "c)
            strBuildLIne.Append(paddingstring)
            strBuildLIne.Append("TELTANOR/OASIS")

            paddingLength = 0
            paddingstring = ""

            buildString.AppendLine(strBuildLIne.ToString)
            buildString.AppendLine()

            ' The description and vendor lines each start with an empty line, which places a blank
            ' line above them.
            strBuildLIne = New StringBuilder
            strBuildLIne.AppendLine()
            strBuildLIne.Append("Description: ")
            strBuildLIne.Append(Me.qtbDescription.Text)
            paddingLength = 69 - strBuildLIne.ToString.Length
            buildString.AppendLine(strBuildLIne.ToString)

            strBuildLIne = New StringBuilder
            strBuildLIne.AppendLine()
            strBuildLIne.Append("Vendor No/Address: ")

            'Adds the vendor NUmber/Address
            With UcVendorDisplay1
                ' A valid vendor prints as number/address followed by the hold message. Otherwise
                ' only the number and the hold message are printed.
                If .IsVendorValid Then

                    strBuildLIne.Append(.VendorNumber & "/" & .VendorAddress & " " & .VendorHoldMessage)
                Else
                    strBuildLIne.Append(.VendorNumber & " " & .VendorHoldMessage)

                End If

            End With

            ' Both builders are empty at this point, so the two AppendLine calls add two blank
            ' lines.
            buildString.AppendLine(strBuildLIne.ToString)
            strBuildLIne = New StringBuilder
            buildString.AppendLine(strBuildLIne.ToString)
            strBuildLIne = New StringBuilder

            buildString.AppendLine(strBuildLIne.ToString)
            strBuildLIne = New StringBuilder


            Dim strVendorlines() As String
            Dim strRemitlines() As String
            With UcVendorDisplay1

                ' Multi-line names are split on newlines, and each line is placed in the column at
                ' the same row.
                strVendorlines = Split(.VendorName, vbNewLine)
                strRemitlines = Split(.VendorRemitName, vbNewLine)
            End With
            ' The headings take 15 spaces, then the 19-character vendor heading, then 20 spaces,
            ' which puts the remit heading at column 54.
            paddingstring = Space(15)
            strBuildLIne.Append(paddingstring)
            strBuildLIne.Append("Vendor name/address")
            paddingstring = Space(20)
            strBuildLIne.Append(paddingstring)
            strBuildLIne.Append("Remit name/address")

            buildString.AppendLine(strBuildLIne.ToString)

            ' first lines
            strBuildLIne = New StringBuilder
            ' Vendor lines begin at column 8.
            paddingstring = Space(8)
            strBuildLIne.Append(paddingstring)
            strBuildLIne.Append(strVendorlines(0))
            ' The remit column starts at column 48 (8 + 40). A vendor line longer than 40
            ' characters gets no padding, so the remit line follows it directly.
            paddingLength = Math.Max(0, 40 - strVendorlines(0).Length)
            paddingstring = Space(paddingLength)
            strBuildLIne.Append(paddingstring)
            strBuildLIne.Append(strRemitlines(0))
            buildString.AppendLine(strBuildLIne.ToString)

            ' second lines
            strBuildLIne = New StringBuilder
            ' Rows two to five repeat the first row's layout, but each side is printed only if
            ' that name has that many lines. A row is written even when it is empty, so the block
            ' always has five rows, and name lines after the fifth are dropped.
            If UBound(strVendorlines) >= 1 Then

                paddingstring = Space(8)
                strBuildLIne.Append(paddingstring)
                strBuildLIne.Append(strVendorlines(1))

            End If

            If UBound(strRemitlines) >= 1 Then
                If UBound(strVendorlines) >= 1 Then
                    paddingLength = Math.Max(0, 40 - strVendorlines(1).Length)
                Else
                    ' With no vendor line on this row, 48 spaces put the remit line in its usual
                    ' column, counted from the left edge.
                    paddingLength = 48
                End If

                paddingstring = Space(paddingLength)
                strBuildLIne.Append(paddingstring)
                strBuildLIne.Append(strRemitlines(1))

            End If
            buildString.AppendLine(strBuildLIne.ToString)

            ' third lines
            strBuildLIne = New StringBuilder
            If UBound(strVendorlines) >= 2 Then

                paddingstring = Space(8)
                strBuildLIne.Append(paddingstring)
                strBuildLIne.Append(strVendorlines(2))

            End If

            If UBound(strRemitlines) >= 2 Then
                If UBound(strVendorlines) >= 2 Then
                    paddingLength = Math.Max(0, 40 - strVendorlines(2).Length)
                Else
                    paddingLength = 48
                End If
                paddingstring = Space(paddingLength)
                strBuildLIne.Append(paddingstring)
                strBuildLIne.Append(strRemitlines(2))

            End If
            buildString.AppendLine(strBuildLIne.ToString)


            ' fourth lines
            strBuildLIne = New StringBuilder
            If UBound(strVendorlines) >= 3 Then

                paddingstring = Space(8)
                strBuildLIne.Append(paddingstring)
                strBuildLIne.Append(strVendorlines(3))

            End If

            If UBound(strRemitlines) >= 3 Then
                If UBound(strVendorlines) >= 3 Then
                    paddingLength = Math.Max(0, 40 - strVendorlines(3).Length)
                Else
                    paddingLength = 48
                End If

                paddingstring = Space(paddingLength)
                strBuildLIne.Append(paddingstring)
                strBuildLIne.Append(strRemitlines(3))

            End If

            buildString.AppendLine(strBuildLIne.ToString)

            ' fifth lines
            strBuildLIne = New StringBuilder
            If UBound(strVendorlines) >= 4 Then

                paddingstring = Space(8)
                strBuildLIne.Append(paddingstring)
                strBuildLIne.Append(strVendorlines(4))

            End If

            If UBound(strRemitlines) >= 4 Then
                If UBound(strVendorlines) >= 4 Then
                    paddingLength = Math.Max(0, 40 - strVendorlines(4).Length)
                Else
                    paddingLength = 48
                End If

                paddingstring = Space(paddingLength)
                strBuildLIne.Append(paddingstring)
                strBuildLIne.Append(strRemitlines(4))

            End If
            buildString.AppendLine(strBuildLIne.ToString)
            ' A rule of 93 underscores separates the name block from the table.
            buildString.AppendLine("".PadRight(93, "_"c))
            strBuildLIne = New StringBuilder

            ' The table is built only when the account number in the first grid row is non-blank.
            ' Otherwise the 25-character placeholder gets CInt(46.5 - 12.5) = 34 spaces of
            ' padding.
            If Not BlankStringValue(qgPV.GetCellValue(COLI_ACCTNUMBER, 0).ToString) Then
                strBuildLIne.Append(BuildPVTable)
            Else
                paddingLength = CInt((46.5 - CDbl("***No Payables Records***".Length) / 2))

                paddingstring = Space(paddingLength)
                strBuildLIne.Append(paddingstring)
                strBuildLIne.Append("***No Payables Records***")
            End If
            buildString.AppendLine(strBuildLIne.ToString)

        Catch ex As Exception
            ' Any failure in the heading returns an empty string, so the report loses all of its
            ' heading text, not just the line that failed.
            Return ""
        End Try

        Return buildString.ToString
    End Function


    ''' <summary>
    ''' Copies each qgPV row's account number and "$"-formatted payment into a DataTable bound to a
    ''' new ucPVInstaprint grid, then styles the grid. It then clears ccPVLines, adds the grid as
    ''' its row, and returns ccPVLines.ToString.
    ''' </summary>
    Private Function BuildPVTable() As String
        Dim PVtable As New ucPVInstaprint

        Dim dt As New DataTable

        Dim theLabelFont As New System.Drawing.Font("Courier New", 8)

        PVtable.grdPVInstaprint.ClearGrid()
        ' The DataTable's columns are created here. The first column is named after the trimmed
        ' district account title, and that same trimmed title must be used as the key in the loop
        ' below.
        BuildBindPVINSPTable(PVtable.grdPVInstaprint, dt)
        Dim dr As DataRow
        For intRow As Integer = 0 To qgPV.RowCount - 1
            dr = dt.NewRow
            Try
                ' If reading or formatting a cell fails, the row is still added, keeping whatever
                ' values were already set. For example, a payment of 1234.5 becomes "$1,234.50".
                dr(objDistrict.AcctTitle.Trim) = qgPV.GetCellValue(COLI_ACCTNUMBER, intRow).ToString
                dr(STR_Amount) = "$" & FormatNumericString(qgPV.GetCellValue(COLI_PAYMENT, intRow).ToString, "#,##0.00")
            Catch ex As Exception
            End Try
            dt.Rows.Add(dr)
        Next
        ' An empty row is added last, to be styled below as the separator in front of the totals.
        dr = dt.NewRow

        dt.Rows.Add(dr)

        ' formats the totals line
        Dim dcRowHeights As New Dictionary(Of Integer, Integer)
        Dim dcRowColors As New Dictionary(Of Integer, System.Drawing.Color)
        Dim theGridFonts As New Dictionary(Of Integer, Font)
        Dim BoldFont As New Font("Courier New", 8, FontStyle.Bold)
        ' The last grid row is the blank row added above, because the grid is bound to dt. A
        ' height of 3 in black turns it into a thin rule.
        dcRowHeights(PVtable.grdPVInstaprint.Rows.Count - 1) = 3
        dcRowColors(PVtable.grdPVInstaprint.Rows.Count - 1) = Color.Black

        PVtable.SetRowHeights(dcRowHeights)

        PVtable.SetRowColors(dcRowColors)

        PVtable.grdPVInstaprint.HeaderFont = theLabelFont
        PVtable.grdPVInstaprint.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        PVtable.grdPVInstaprint.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        PVtable.grdPVInstaprint.Columns(0).DefaultCellStyle.Font = theLabelFont
        PVtable.grdPVInstaprint.Columns(0).Width = 300
        PVtable.grdPVInstaprint.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        PVtable.grdPVInstaprint.Columns(1).DefaultCellStyle.Font = theLabelFont
        PVtable.grdPVInstaprint.Columns(1).DefaultCellStyle.Format = "N"
        PVtable.grdPVInstaprint.Columns(1).Width = 100
        PVtable.grdPVInstaprint.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        PVtable.grdPVInstaprint.Columns(2).DefaultCellStyle.Font = theLabelFont
        PVtable.grdPVInstaprint.Columns(2).HeaderText = STR_Status
        PVtable.grdPVInstaprint.Columns(2).Width = 300

        ' Each grid row adds 15 to the control's height, so every row fits without scrolling.
        PVtable.Width = 10000
        PVtable.Height += 15 * PVtable.grdPVInstaprint.Rows.Count
        PVtable.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        PVtable.BackColor = Color.FromArgb(221, 232, 232)
        ' ccPVLines is cleared before the table is added, so the returned text holds only the
        ' table built by this call.
        Me.ccPVLines.Clear()

        ccPVLines.AddRow(PVtable)
        ccPVLines.BackColor = Color.FromArgb(184, 177, 163)
        Return ccPVLines.ToString

    End Function
    ''' <summary>
    ''' Resets both the table and the grid and then rebinds them, so each call starts with no rows
    ''' and exactly three string columns. The grid is read-only with full-row selection, and users
    ''' cannot add or delete rows.
    ''' </summary>
    Private Sub BuildBindPVINSPTable(ByRef gGrid As TELTANORGridNET, ByRef dt As DataTable)
        dt.Clear()
        dt.Columns.Clear()
        gGrid.ClearGrid()
        With dt
            ' The account column name is trimmed here, and BuildPVTable writes to it using the
            ' same trimmed title; if the two differ, the column lookup fails.
            .Columns.Add(objDistrict.AcctTitle.Trim, Type.GetType("System.String"))
            .Columns.Add(STR_Amount, Type.GetType("System.String"))
            .Columns.Add(STR_Status, Type.GetType("System.String"))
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

#End Region

End Class
