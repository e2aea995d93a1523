' Form logic for entering and changing payment lines: use-tax figures for detail and PO payment
' records, grid helpers that mark rows red, check account classes and fill the budget balance
' column, and handlers that route control, toolbar and menu events into cmdCentral, MoveCursor and
' SetDirtyFlag. Mode and _FormLoaded gate most handlers, so edits made before the form is loaded,
' or while Mode is Nothing, never set the dirty flag. _SaveEnabled is shared by every save path as
' a one-shot latch and is re-armed by mouse-up and key-up. _IsOverrideMode is set only by
' ValidateOverride and changes both the title suffix and the payment-cell colouring.
#Region "Imports statements"

Imports System.Text.RegularExpressions
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports System.ComponentModel
Imports System.Threading
Imports CybeLia.GlobalServerCalls
#End Region

Partial Public Class frmTCInfo
    Inherits System.Windows.Forms.Form

#Region "Class-level variables"

#End Region

#Region "Controls declarations"
#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Fills the use-tax fields of one detail record in place through ByRef. Rate, amount and both
    ''' object codes are reset first, so flag "N", or any flag other than "Y", "1" or "2", leaves
    ''' zero tax and all-zero codes. The default rate comes from the server on each call, even when
    ''' a vendor rate is used in the end, because the tax-included branch needs it.
    ''' </summary>
    Private Sub ComputeUTax(ByRef DetailRec As D_AP_DETAIL)
        With DetailRec
            .ApdtUTrate = 0
            .ApdtUAmount = 0
            .ApdtUOb2 = "00000000"
            .ApdtUOb4 = "00000000"  'set to 0
            ' Every branch below the "N" test fetches the default rate, so a server failure here
            ' throws out of the method with the fields already zeroed.
            If .ApdtUFlag <> "N" Then
                Dim defaultUtaxRateAsDbl As Double = GetDefaultTaxRate_PXENCM(_MySocketProxy, UserDiNo)
                If .ApdtUFlag = "Y" Then 'generic
                    .ApdtUTrate = defaultUtaxRateAsDbl
                    ' Generic tax is a plain percentage of the line amount: rate 8 on an amount of
                    ' 100 gives 8.
                    .ApdtUAmount = .ApdtUTrate * .ApdtAmount / 100
                    Dim cssfOptions As CSSFOptionRecord = GetCSSFOptionRecord(_MySocketProxy)
                    Try
                        ' A missing option record makes .Value throw, and the empty Catch then
                        ' keeps whatever codes were set before the failure.
                        .ApdtUOb4 = cssfOptions.Value.UtLiabOb
                        .ApdtUOb2 = cssfOptions.Value.UtLiabSo
                    Catch ex As Exception
                    End Try
                ' For vendor flags the option-record codes are only a fallback; they are replaced
                ' below only when the vendor's matching rate is nonzero, and otherwise the rate
                ' stays 0 and the tax comes out as 0.
                ElseIf .ApdtUFlag = "1" OrElse .ApdtUFlag = "2" Then  'use vendor flag
                    .ApdtUTrate = 0
                    Dim cssfOptions As CSSFOptionRecord = GetCSSFOptionRecord(_MySocketProxy)
                    Try
                        .ApdtUOb4 = cssfOptions.Value.UtLiabOb
                        .ApdtUOb2 = cssfOptions.Value.UtLiabSo
                    Catch ex As Exception
                    End Try
                    ' CurrVendorRecord is optional; with no vendor the rate stays 0 and the
                    ' option-record codes stand.
                    If CurrVendorRecord IsNot Nothing Then
                        ' Flag "1" reads slot 0 of UTaxRate together with UTOb1 and UTSo1, and
                        ' flag "2" reads slot 1 together with UTOb2 and UTSo2.
                        If .ApdtUFlag = "1" And CurrVendorRecord.Value.UTaxRate(0) <> 0 Then
                            .ApdtUTrate = CurrVendorRecord.Value.UTaxRate(0)
                            .ApdtUOb4 = CurrVendorRecord.Value.UTOb1
                            .ApdtUOb2 = CurrVendorRecord.Value.UTSo1
                        ElseIf .ApdtUFlag = "2" And CurrVendorRecord.Value.UTaxRate(1) <> 0 Then
                            .ApdtUTrate = CurrVendorRecord.Value.UTaxRate(1)
                            .ApdtUOb4 = CurrVendorRecord.Value.UTOb2
                            .ApdtUOb2 = CurrVendorRecord.Value.UTSo2
                        End If
                    End If
                    ' The security switch chooses between tax added on top of the amount and tax
                    ' taken out of an amount that already includes it.
                    If UserSecurityManager.USERSEC_APYUTX.APYUTXSwitch Then
                        .ApdtUAmount = .ApdtUTrate * .ApdtAmount / 100
                    Else
                        '.ApdtAmount contains F4 of credit card purchase which includes tax 
                        'ie 102.00 includes tax
                        .ApdtUAmount = .ApdtUTrate / 100 * (.ApdtAmount / (1 + (defaultUtaxRateAsDbl - .ApdtUTrate) / 100))
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Use tax of one grid line held in a PO_PAYMENT: flag "Y" takes the default rate, "1" and "2"
    ''' the vendor's first or second rate when it is nonzero; any other flag leaves no tax. The
    ''' liability object codes come from the option record, or from the vendor with its rate.
    ''' </summary>
    Private Sub ComputeUTaxPO(ByRef PaymentRec As PO_PAYMENT, ByVal VendorRec As GlobalServerCalls.VendorRecord)
        ' Works the same way as ComputeUTax, except that the vendor record is passed in instead of
        ' read from CurrVendorRecord, and flag "Y" does not go through a separate zeroing step.
        With PaymentRec
            .UTrate = 0
            .UAmount = 0
            .UOb2 = "00000000"
            .UOb4 = "00000000"
            ' Fields are reset before the flag test, so the record never keeps tax from an earlier
            ' call.
            If .Flag <> "N" Then
                Dim defaultUtaxRateAsDbl As Double = GlobalServerCalls.GetDefaultTaxRate_PXENCM(_MySocketProxy, UserDiNo)
                If .Flag = "Y" Then
                    .UTrate = defaultUtaxRateAsDbl
                    .UAmount = .UTrate * .Amount / 100
                    Dim cssfOptions As GlobalServerCalls.CSSFOptionRecord = GlobalServerCalls.GetCSSFOptionRecord(_MySocketProxy)
                    Try
                        .UOb4 = cssfOptions.Value.UtLiabOb
                        .UOb2 = cssfOptions.Value.UtLiabSo
                    Catch ex As Exception
                    End Try
                ElseIf .Flag = "1" OrElse .Flag = "2" Then
                    Dim cssfOptions As GlobalServerCalls.CSSFOptionRecord = GlobalServerCalls.GetCSSFOptionRecord(_MySocketProxy)
                    Try
                        .UOb4 = cssfOptions.Value.UtLiabOb
                        .UOb2 = cssfOptions.Value.UtLiabSo
                    Catch ex As Exception
                    End Try
                    ' When VendorRec is Nothing, or its matching rate is 0, UTrate stays 0 from
                    ' the reset, so UAmount below also comes out as 0.
                    If VendorRec IsNot Nothing Then
                        If .Flag = "1" And VendorRec.Value.UTaxRate(0) <> 0 Then
                            .UTrate = VendorRec.Value.UTaxRate(0)
                            .UOb4 = VendorRec.Value.UTOb1
                            .UOb2 = VendorRec.Value.UTSo1
                        ElseIf .Flag = "2" And VendorRec.Value.UTaxRate(1) <> 0 Then
                            .UTrate = VendorRec.Value.UTaxRate(1)
                            .UOb4 = VendorRec.Value.UTOb2
                            .UOb2 = VendorRec.Value.UTSo2
                        End If
                    End If
                    If UserSecurityManager.USERSEC_APYUTX.APYUTXSwitch Then
                        .UAmount = .UTrate * .Amount / 100
                    Else
                        ' Tax-included case: default 8, vendor 6 and amount 102 give 0.06 * (102 /
                        ' 1.02) = 6.
                        .UAmount = .UTrate / 100 * (.Amount / (1 + (defaultUtaxRateAsDbl - .UTrate) / 100))
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Shared SelectedIndexChanged handler for grid combo boxes; it reacts only while the current
    ''' grid column is the 1099 column.
    ''' </summary>
    Private Sub ComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim cbo As ComboBox = CType(sender, ComboBox)
            If qgTC.ColIndex <> qgTC.Columns("col1099").Index Then Exit Sub
            ' A warning is shown when the choice is neither blank nor "N" and the vendor's 1099
            ' flag is not "Y"; any other choice clears the status line.
            If Not BlankStringValue(cbo.SelectedItem.ToString) And _
                cbo.SelectedItem.ToString <> "N" And _
                UcVendorDisplay1.CurrVendorRecord.Value.Ve1099Flag <> "Y" Then
                DisplayStatus("Vendor NOT set up for 1099s")
            Else
                DisplayStatus("")
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Recolours every grid row: rows named in _Records turn red, and all others get the grid's
    ''' normal or alternating back colour by even or odd index.
    ''' </summary>
    Private Sub ResetGridRowColors()
        'Checks for nulls in second part of the If statement since the grid row count was not being reset properly after a warrant change on the Detail form
        Try
            If qgTC.RowCount > 0 Then
                ' With no records every row gets its plain or alternating colour back.
                Dim RecordsArray() As String = {}
                ' With no usable records the array stays empty, so UBound is -1, the inner loops
                ' never run, and the plain colour set before each loop stays.
                If Not (_Records Is Nothing OrElse _Records.Length = 0 OrElse _Records(0) Is Nothing) Then RecordsArray = SplitRecords(_Records, 86, False)
                For Each row As DataGridViewRow In qgTC.Rows
                    Dim n As Integer
                    If row.Index Mod 2 = 0 Then
                        row.DefaultCellStyle.BackColor = qgTC.DefaultCellStyle.BackColor
                        ' The colour is reset on each pass and kept red only on a match, after
                        ' which Exit For stops the scan.
                        For n = 0 To UBound(RecordsArray)
                            row.DefaultCellStyle.BackColor = qgTC.DefaultCellStyle.BackColor
                            ' The first four characters of a record are read as a 1-based row
                            ' number: a record starting "0003" matches row index 2.
                            If CInt(Microsoft.VisualBasic.Left(RecordsArray(n), 4)) = row.Index + 1 Then
                                row.DefaultCellStyle.BackColor = Color.Red
                                Exit For
                            End If
                        Next n
                    Else
                        row.DefaultCellStyle.BackColor = qgTC.AlternatingRowsDefaultCellStyle.BackColor
                        For n = 0 To UBound(RecordsArray)
                            row.DefaultCellStyle.BackColor = qgTC.AlternatingRowsDefaultCellStyle.BackColor
                            If CInt(Microsoft.VisualBasic.Left(RecordsArray(n), 4)) = row.Index + 1 Then
                                row.DefaultCellStyle.BackColor = Color.Red
                                Exit For
                            End If
                        Next n
                    End If
                Next
            End If
        Catch ex As NullReferenceException
        Catch Ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Prompts for the override password and compares it with the district's stored value; the
    ''' result, match or not, replaces _IsOverrideMode.
    ''' </summary>
    Private Sub ValidateOverride(ByVal alert As Boolean)
        Dim Password As String
        frmOverridePassword.PromptForPassword(Me)
        Password = frmOverridePassword.Password
        Dim PasswordDb As String = objDistrict.OveridePwd
        _IsOverrideMode = (Password = PasswordDb)
        If _IsOverrideMode Then
            ' After a successful override the menu item is disabled, so it cannot be used again
            ' while the mode holds.
            OverridePWMenuItem.Enabled = False
        End If
        ' The " - Override Mode" suffix is added only when a mode is set; Mode = Nothing is the
        ' zero value of the mode type.
        If _IsOverrideMode AndAlso Mode <> Nothing Then
            DisplayMode(Mode, " - Override Mode")
        Else
            DisplayMode(Mode, "")
        End If
        ' Callers that do their own messaging pass alert False to avoid a second failure box.
        If alert AndAlso Not _IsOverrideMode Then
            MsgBox("Incorrect override password", MsgBoxStyle.Critical, "Override Failed")
        End If
    End Sub

    ''' <summary>
    ''' Fills the batch combo and then sizes it, ties the batch label to it and lays the controls
    ''' out again, in that order, after the list is filled.
    ''' </summary>
    Private Sub PopulateBatchesDropDown()
        ' The batch environment is read here when it has not been read yet.
        If _currBatchEnvironment Is Nothing Then
            Try
                ' The first environment returned for the user's district and year is cached; if
                ' the call fails the field stays Nothing, the next call tries again, and the combo
                ' is still filled with the Nothing environment.
                _currBatchEnvironment = GlobalServerCalls.GetBatchEnvironments(_MySocketProxy, New GlobalServerCalls.GetBatchEnvironmentParms(UserDiNo, UserYear, False))(0)
            Catch ex As Exception
            End Try
        End If
        modGlobal.PopulateBatchesDropDown(qcbBatchNumber, _currBatchEnvironment, UserYear, True, "")
        SetDroppedWidth(qcbBatchNumber, True)
        UcBatchInfoLabel1.SetBatchCombo(qcbBatchNumber, "TC", True)
        SetLefts()
    End Sub

    Private Sub PopulateWarrantNumbers()
        ' Asks the server for the warrants of the current header number under "TC".
        Dim req As New GetWarrantsRequestBuffer(UserDiNo, UserYear, "TC", _TCData._PVHeaderData.PVHeader.AphdNo)
        Dim warrants As Dictionary(Of String, WarrantInfo) = GetWarrants(_MySocketProxy, req)
        With qcbWarrantNo
            .Clear()
            ' The extra-info display is refreshed with the cleared combo's text, so nothing stale
            ' shows when no warrants come back.
            DisplayExtraInfo("not supplied", qcbWarrantNo.Text, "not supplied", "not supplied")
            If warrants IsNot Nothing AndAlso warrants.Count > 0 Then
                For Each kvp As KeyValuePair(Of String, WarrantInfo) In warrants
                    Dim key As String = kvp.Key
                    Dim value As String = kvp.Value.ToString()

                    ' An entry is added only when neither its key nor its value text is blank
                    ' after trimming.
                    If Not String.IsNullOrEmpty(Trim(key)) AndAlso _
                        Not String.IsNullOrEmpty(Trim(value)) Then
                        .AddItem(kvp.Value.ToString, kvp.Key)
                    End If
                Next
                If .ListCount > 0 Then
                    ' The first warrant is selected, and the extra info is shown again below so it
                    ' matches that selection.
                    .SelectedIndex = 0
                End If
                DisplayExtraInfo("not supplied", qcbWarrantNo.Text, "not supplied", "not supplied")
            End If
        End With
    End Sub

    ''' <summary>
    ''' Sets up the toolbar and menus for adding: save is shown and enabled only when the
    ''' application is writable, and Delete, Inspect and Change are disabled; any mode other than
    ''' add leaves everything as it is.
    ''' </summary>
    Private Sub cmdAdd()
        'Enable AddGoto Buttons,hide Delete,Inspect,Change
        If Mode <> DATA_FORM_MODE.DATA_ADD Then
            Exit Sub
        End If
        tsbSaveandStay.Enabled = _ApplicationWritable
        tsbSaveandStay.Visible = True
        tsbSaveandReturn.Enabled = _ApplicationWritable
        tsbSaveandReturn.Visible = True
        tsbDelete.Enabled = False
        tsbInspect.Enabled = False
        tsbChange.Enabled = False
        SaveAndStayMenuItem.Enabled = _ApplicationWritable
        SaveAndStayMenuItem.Visible = True
        SaveAndReturnMenuItem.Enabled = _ApplicationWritable
        SaveAndReturnMenuItem.Visible = True
        ' Menu items copy the button states set just above, so this assignment must come after
        ' them.
        ChangeMenuItem.Enabled = tsbChange.Enabled
        InspectMenuItem.Enabled = tsbInspect.Enabled
        DeleteRecordMenuItem.Enabled = tsbDelete.Enabled
        qgTC.Columns(C_COL_ACCTLOOKUP).Visible = True
    End Sub

    ''' <summary>
    ''' Returns True when the unformatted account class may be used. In change mode without the
    ''' change-detail-lines right of "Y", every class is accepted without validation.
    ''' </summary>
    Private Function ValidAccount(ByVal UnformattedAcctClass As String) As Boolean
        Dim FunctionName As String = "frmTCInfo.ValidAccount[]"
        Dim ValidationMsg As String = ""

        If Mode = DATA_FORM_MODE.DATA_CHANGE AndAlso Not _TCPYMTUserSec.change_detail_linesTC = "Y" Then
            Return True
        End If
        If Not ValidateAccountClass(UserDiNo, _
                                    UserYear, _
                                    "TC", _
                                    UnformattedAcctClass, _
                                    ValidationMsg, _
                                    False, _
                                    0, _
                                    "-1", _
                                    Nothing, _
                                    FunctionName) Then
            ' The validator's message is shown in the status bar and the caller only sees False.
            DisplayStatus(ValidationMsg)
            Return False
        End If
        Return True
    End Function

    Private Sub DoAccountBalances()
        Dim iRows(0) As Integer
        Dim acctClasses(0) As String
        Dim acctsFilled As Integer = 0
        Try
            For i As Integer = 0 To qgTC.Rows.Count - 1
                qacAccount.Text = Convert.ToString(qgTC.GetCellValue(C_COL_ACCTNUMBER, i))
                If Not BlankStringValue(qacAccount.ClipText) Then
                    If ValidAccount(qacAccount.ClipText) Then
                        acctsFilled += 1
                        ' iRows and acctClasses grow together, so entry k of the returned balances
                        ' belongs to grid row iRows(k).
                        ReDim Preserve acctClasses(acctsFilled - 1)
                        ReDim Preserve iRows(acctsFilled - 1)
                        iRows(acctsFilled - 1) = i
                        acctClasses(acctsFilled - 1) = qacAccount.ClipText
                    End If
                End If
            Next
            If acctsFilled > 0 Then
                ' Rows with a blank or invalid account are not sent and keep their current balance
                ' cell.
                Dim balances() As String = BalanceAmt.GetBalance("TC", UserDiNo, UserYear, acctClasses)

                For i As Integer = 0 To acctsFilled - 1
                    ' Runs after a save, so the balance already holds the saved lines' amounts.
                    Dim balance As Double = 0
                    If Double.TryParse(balances(i).Trim, balance) Then
                        ' Format example: 1234.5 shows as "$1,234.50"; with the "#,###.00" pattern
                        ' 0.5 shows as "$.50" and -20 as "$-20.00".
                        qgTC.SetCellValue(C_COL_BDGBAL, iRows(i), "$" & String.Format("{0:#,###.00}", balance))
                    Else
                        ' Balances that do not parse become a blank cell, and any exception stops
                        ' the remaining rows without a message.
                        qgTC.SetCellValue(C_COL_BDGBAL, iRows(i), "")
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills the budget balance for one row and subtracts that row's net payment, so the shown
    ''' figure is what would be left after the line. alreadyValidated lets a caller that has already
    ''' checked the account skip ValidAccount.
    ''' </summary>
    Private Sub DoAccountBalance(ByVal iRow As Integer, Optional ByVal alreadyValidated As Boolean = False)
        Dim acctClasses(0) As String
        Dim acctsFilled As Integer = 0
        Dim Amount As Double = 0
        Try
            ' The cell is cleared first, so a blank or invalid account, or a balance that does not
            ' parse, leaves it empty.
            qgTC.SetCellValue(C_COL_BDGBAL, iRow, "")
            qacAccount.Text = CStr(qgTC.GetCellValue(C_COL_ACCTNUMBER, iRow))
            If Not BlankStringValue(qacAccount.ClipText) Then
                If alreadyValidated OrElse ValidAccount(qacAccount.ClipText) Then
                    acctsFilled = 1
                    acctClasses(0) = qacAccount.ClipText
                End If
            End If
            If acctsFilled > 0 Then
                Dim balances() As String = BalanceAmt.GetBalance("TC", UserDiNo, UserYear, acctClasses)

                ' A missing or DBNull net payment counts as 0, and the full balance is then shown.
                If qgTC.GetCellValue(C_COL_NETPAYMENT, iRow) IsNot Nothing AndAlso Not (qgTC.GetCellValue(C_COL_NETPAYMENT, iRow)).Equals(DBNull.Value) Then Amount = CDbl(qgTC.GetCellValue(C_COL_NETPAYMENT, iRow)) Else Amount = 0
                Dim balance As Double = 0
                If Double.TryParse(balances(0).Trim, balance) Then
                    ' Example: balance 500 and net payment 120 show as "$380.00".
                    balance -= Amount
                    qgTC.SetCellValue(C_COL_BDGBAL, iRow, "$" & String.Format("{0:#,###.00}", balance))
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Controls"

    Private Sub qcbMileage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qcbMileage.CheckedChanged
        ' Checkbox changes while loading, or with no mode, are not counted as user edits.
        If Not _FormLoaded OrElse Mode = Nothing Then Exit Sub
        SetDirtyFlag()
    End Sub
    Private Sub qtbBatchNumber_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qtbBatchNumber.TextChanged
        If _FormLoaded AndAlso Not Mode = Nothing Then
            SetDirtyFlag()
        End If
    End Sub

    ''' <summary>
    ''' One-shot timer that moves focus to the account cell of _CurrentGridRow once the current
    ''' event has finished; it switches itself off first so it fires only once.
    ''' </summary>
    Private Sub tmrGridAcctFocus_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrGridAcctFocus.Tick
        With qgTC
            Try
                tmrGridAcctFocus.Enabled = False
                ' An out-of-range row, such as -1 or one past a deleted last row, does nothing.
                If _CurrentGridRow >= 0 AndAlso _
                    _CurrentGridRow <= .RowCount - 1 Then
                    If Not .Focused Then .Focus()
                    .CurrentCell = .Rows(_CurrentGridRow).Cells(C_COL_ACCTNUMBER)

                    .CurrentCell.Selected = True
                    Dim cbo As TELTANORAccountClassEditingControl
                    ' When the cell's editing control is the account-class control, it is shown
                    ' with the cell's text fully selected, so typing replaces it; a Nothing cell
                    ' value throws and the empty Catch ends the tick.
                    If (TypeOf (.EditingControl) Is TELTANORAccountClassEditingControl) Then
                        cbo = .EditingControl
                        cbo.Show()
                        cbo.Text = .CurrentCell.Value.ToString
                        cbo.SelectAll()
                    End If
                End If
            Catch ex As Exception
            End Try
        End With
    End Sub
    ''' <summary>
    ''' Lets the user type a short batch number and matches it to a combo entry.
    ''' </summary>
    Private Sub qcbBatchNumber_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qcbBatchNumber.Validating
        'If trying to validate while the form is closing, skip out and get that Cancel request set.
        If Mode = Nothing OrElse _FormIsClosing Then Exit Sub
        DisplayStatus("")
        'if user selects item from drop down then we don't need to call SelectItemByString 
        'because the value in the txt is already set to the selected item
        'and if the txt is changed SelectItemByString will NOT update the txt
        If qcbBatchNumber.SelectedIndex >= 0 Then Exit Sub
        'we are looking to match length or leading characters
        'Make sure it is a number before trying to select
        Dim batchNo As String = Mid(qcbBatchNumber.Text, 1, 4).Trim
        ' Only the leading digits of the first four characters count: "12ab" gives "12", which is
        ' padded to "0012"; "x123" gives no digits and nothing is selected.
        If Not batchNo = "" Then
            Dim batchNumber As String = ""
            For i As Integer = 1 To batchNo.Length
                If Not IsNumeric(Mid(batchNo, i, 1)) Then
                    Exit For
                End If
                batchNumber &= Mid(batchNo, i, 1)
            Next
            If batchNumber.Length = 0 Then Exit Sub

            If batchNumber.Length < 4 Then  'tack on enough leading zeros to make this 4 digits
                batchNumber = batchNumber.PadLeft(4, "0"c)
            End If

            SelectItemByString(qcbBatchNumber, batchNumber, True, True, -1)
            ' The selection handler is called directly because the selection above may not raise
            ' it, and the follow-up work must still run.
            qcbBatchNumber_SelectedIndexChanged(Nothing, New System.EventArgs)
            If qcbBatchNumber.SelectedIndex = -1 Then
                ' A batch that is not found stays visible as "0012 not found" in the combo text
                ' and in the status line.
                qcbBatchNumber.Text = batchNumber & " not found"
                DisplayStatus("Batch " & batchNumber & " not found")
            End If
        End If

    End Sub

    Private Sub tsbStopVendorLookup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbStopVendorLookup.Click
        tsbStopVendorLookup.Visible = False
        ' Hides the stop button right away; the control's lookup-finished event hides it again and
        ' clears the status.
        UcVendorDisplay1.StopVendorLookup()
    End Sub
    Private Sub UcVendorDisplay1__Message(ByVal Msg As String) Handles UcVendorDisplay1._Message
        DisplayStatus(Msg)
    End Sub
    Private Sub UcVendorDisplay1__VendorAddressChanged(ByVal VendorAddress As String) Handles UcVendorDisplay1._VendorAddressChanged
        'Vendor change doesn't cause Vendor Information to change, and it doesn't effect the details/accounts
        If Not _FormLoaded OrElse Mode = Nothing Then Exit Sub
        ' The guard above already ensures _FormLoaded, so any address change after loading with a
        ' mode set marks the form dirty.
        If _FormLoaded Then SetDirtyFlag()
    End Sub
    Private Sub UcVendorDisplay1__VendorLookupFinished() Handles UcVendorDisplay1._VendorLookupFinished
        tsbStopVendorLookup.Visible = False
        DisplayStatus("")
    End Sub

    Private Sub UcVendorDisplay1__VendorLookupStarted() Handles UcVendorDisplay1._VendorLookupStarted
        tsbStopVendorLookup.Visible = True
        DisplayStatus("Looking up Vendor ...")
    End Sub

    Private Sub UcVendorDisplay1__VendorNumberChanged(ByVal VendorNumber As String, _
                                                      ByVal vendorType As String) Handles UcVendorDisplay1._VendorNumberChanged
        If _FormLoaded AndAlso Not Mode = Nothing Then SetDirtyFlag()
        ' Vendor data is redisplayed even during loading; only the dirty flag depends on the
        ' guard.
        DisplayVendorData()
        ' Grid lines can be edited only for a valid vendor and a nonzero mode.
        qgTC.Editable = VendorValid AndAlso Not CInt(Mode) = 0
    End Sub

#End Region

#Region "Menus"

    Private Sub ChangeMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeMenuItem.Click
        ' Switches the form to change mode; whatever else the change does happens in the Mode
        ' property.
        Mode = DATA_FORM_MODE.DATA_CHANGE
    End Sub


    ''' <summary>
    ''' Routes toolbar clicks to cmdCentral by the button's text. For the two save buttons,
    ''' _SaveEnabled works as a latch, so a second click while the first is still being handled does
    ''' nothing.
    ''' </summary>
    Private Sub tsPVInfo_ItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles tsPVInfo.ItemClicked
        Dim tsAll As ToolStripButton = TryCast(e.ClickedItem, ToolStripButton)
        If tsAll IsNot Nothing Then
            If tsAll.Equals(tsbSaveandReturn) OrElse tsAll.Equals(tsbSaveandStay) Then
                If _SaveEnabled Then
                    _SaveEnabled = False
                Else
                    Exit Sub
                End If
            End If
        End If
        cmdCentral(e.ClickedItem.Text)
        ' The latch is re-armed after every routed command, including ones that are not saves.
        _SaveEnabled = True
    End Sub


    Private Sub DeleteRecordMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteRecordMenuItem.Click
        cmdDelete()
    End Sub
    Private Sub InspectMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InspectMenuItem.Click
        cmdCentral("Inspect")
    End Sub

    Private Sub FirstRecordMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FirstRecordMenuItem.Click
        MoveCursor("First")
    End Sub

    Private Sub PreviousRecordMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PreviousRecordMenuItem.Click
        MoveCursor("Prev")
    End Sub

    Private Sub NextRecordMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NextRecordMenuItem.Click
        MoveCursor("Next")
    End Sub

    Private Sub LastRecordMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LastRecordMenuItem.Click
        MoveCursor("Last")
    End Sub


    ''' <summary>
    ''' Prompts for the override without ValidateOverride's own alert, because this handler shows
    ''' its own message on failure.
    ''' </summary>
    Private Sub OverridePWMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OverridePWMenuItem.Click
        ValidateOverride(False)
        If _IsOverrideMode Then
            ' Saving is re-enabled as far as the application is writable, since override mode can
            ' allow a save that was blocked.
            tsbSaveandReturn.Enabled = _ApplicationWritable
            tsbSaveandStay.Enabled = _ApplicationWritable
            If _IsOverrideMode AndAlso Mode <> Nothing Then
                DisplayMode(Mode, " - Override Mode")
            Else
                DisplayMode(Mode, "")
            End If
            For I As Integer = 0 To qgTC.RowCount - 1
                ' Payment cells of rows whose fund status is "BE" turn pink so the overridden
                ' lines stand out; DBNull statuses are skipped.
                If qgTC.Rows(I).Cells(C_COL_FUNDSTATUS).Value IsNot DBNull.Value Then
                    If qgTC.Rows(I).Cells(C_COL_FUNDSTATUS).Value = "BE" Then
                        qgTC.Rows(I).Cells(C_COL_PAYMENT).Style.BackColor = Color.Pink
                    End If
                End If
            Next
        Else
            MsgBox("Invalid override password")
        End If
    End Sub

    ''' <summary>
    ''' One handler for the five action buttons; it keeps an enabled button within the writable
    ''' rights and copies the button states to the matching menu items.
    ''' </summary>
    Private Sub tsbInspect_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbInspect.EnabledChanged, tsbChange.EnabledChanged, _
       tsbSaveandStay.EnabledChanged, tsbSaveandReturn.EnabledChanged, tsbDelete.EnabledChanged
        ' Setting tsbtn.Enabled below raises this event again, and the static flag stops that
        ' nested call from running the body.
        Static busy As Boolean = False
        If busy Then Exit Sub
        busy = True
        Dim tsbtn As ToolStripButton = DirectCast(sender, ToolStripButton)
        ' Only enabling is limited and copied to the menus, so disabling a button leaves its menu
        ' item as it was.
        If tsbtn.Enabled Then
            tsbtn.Enabled = _ApplicationWritable And _NodeWritable
            SaveAndStayMenuItem.Enabled = tsbSaveandStay.Enabled
            SaveAndReturnMenuItem.Enabled = tsbSaveandReturn.Enabled
            InspectMenuItem.Enabled = tsbInspect.Enabled
            ChangeMenuItem.Enabled = tsbChange.Enabled
            DeleteRecordMenuItem.Enabled = tsbDelete.Enabled
        End If
        busy = False
    End Sub

    Private Sub tsbPrintScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintScreen.Click, PrintScreenMenuItem.Click
        PrintForm(Me)
    End Sub

    Private Sub tsbDeleteRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDeleteRow.Click
        Dim bBlankAcct As Boolean

        Try

            ' Rows are removed only when at least one row is selected; confirmation is based on
            ' the first selected row alone.
            If qgTC.SelectedRows Is Nothing OrElse qgTC.SelectedRows.Count = 0 Then Exit Sub
            If qgTC.SelectedRows IsNot Nothing AndAlso qgTC.SelectedRows.Count >= 1 Then
                Dim j As Integer = qgTC.SelectedRows.Item(0).Index
                Dim strAcctClass As String = ""
                ' A blank account, either as raw text or after the account formatter, means the
                ' row holds nothing, so it is deleted without asking; a DBNull account still asks.
                If qgTC.Rows(j).Cells(C_COL_ACCTNUMBER).Value IsNot DBNull.Value Then
                    strAcctClass = qgTC.Rows(j).Cells(C_COL_ACCTNUMBER).Value.ToString.Trim
                    If strAcctClass = "" Then
                        bBlankAcct = True
                    Else
                        qacAccount.Text = strAcctClass
                        If qacAccount.ClipText = "" Then bBlankAcct = True
                    End If
                End If
                If Not bBlankAcct Then
                    If MsgBox("Are you sure you want to delete row " & (j + 1).ToString & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Row Deletion") <> MsgBoxResult.Yes Then
                        Exit Try
                    End If
                End If
                ' Every selected row is removed one at a time, because each Remove changes the
                ' SelectedRows collection.
                While qgTC.SelectedRows IsNot Nothing AndAlso qgTC.SelectedRows.Count > 0
                    qgTC.Rows.Remove(qgTC.SelectedRows.Item(0))
                End While
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ExitMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitMenuItem.Click, tsbExit.Click
        ' Exit from the menu or toolbar goes through cmdCentral's Cancel path, not a direct Close.
        cmdCentral("Cancel")
    End Sub

    Private Sub SaveAndReturnMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAndReturnMenuItem.Click
        ' Uses the same _SaveEnabled latch as the toolbar, so a repeated menu save is ignored
        ' until the first one returns.
        If _SaveEnabled Then
            _SaveEnabled = False
            Debug.WriteLine("SaveAndReturnMenuItem_Click in")
            cmdCentral("SaveandReturn")
            _SaveEnabled = True
            Debug.WriteLine("SaveAndReturnMenuItem_Click out")
        End If
    End Sub

    Private Sub SaveAndStayMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAndStayMenuItem.Click
        Console.WriteLine("SaveAndStayMenuItem_Click in")
        If _SaveEnabled Then
            _SaveEnabled = False
            cmdCentral("SaveandStay")
            Console.WriteLine("SaveAndStayMenuItem_Click out")
            _SaveEnabled = True
        End If
    End Sub

    ''' <summary>
    ''' Mouse-up on any save control re-arms the save latch, so a latch left False makes the next
    ''' click work.
    ''' </summary>
    Private Sub Save_MouseUp(sender As Object, e As MouseEventArgs) Handles tsbSaveandReturn.MouseUp,
        tsbSaveandStay.MouseUp, SaveAndReturnMenuItem.MouseUp, SaveAndStayMenuItem.MouseUp
        Debug.WriteLine("Save_MouseUp")
        _SaveEnabled = True
    End Sub
    Private Sub Form_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Debug.WriteLine("Form_KeyUp()")
        ' Any key-up on the form also re-arms the save latch, for saves made from the keyboard.
        _SaveEnabled = True
    End Sub


#End Region

#Region "Options"

    Private Sub mnuOptions_GridOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmGridOutput.Click
        ' The menu option raises the toolbar button's click handler, so both paths share one piece
        ' of code.
        tsbGridOutput.PerformClick()
    End Sub

    Private Sub mnuOptions_Instaprint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmInstaprint.Click
        tsbInstaprint.PerformClick()
    End Sub

#End Region

End Class
