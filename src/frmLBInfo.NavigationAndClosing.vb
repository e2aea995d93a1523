' This partial form loads the user's security ranges or lists, picks and shows the batch for the
' liability selected in the main form's results grid, steps through that grid's rows, binds the
' payment detail grid and fills its combo columns, and cleans up on close. MoveCursor moves the
' main grid to a new row, has it reload the liability, reads the batch number from column 5 into
' strBatchNumber and hands off to GetOpenBatches, which uses that value to set the batch controls.
' _loadFormDone is cleared while data is reloaded and set back afterwards. _ReadyToProcessData
' gates both GetOpenBatches and InvokeVendorSearch. FormClosing may cancel the close; FormClosed
' then stops the background worker and saves the grid layout.
#Region "   Imports "

Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.TELTANORNetBase.TELTANORUserPrefs
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.TELTANORNetShared.COSystem
Imports TELTANORSystem.TELTANORNetShared
Imports TELTANORSystem.GUI

#End Region

Partial Public Class frmLBInfo
    Inherits Form

#Region " Class Level Variables "

#Region " Constants "

#End Region

#Region " Variables "

#End Region

#Region " Controls "

#End Region

#End Region

#Region "   Properties  "

#Region " Accessible "

#End Region

#End Region

#Region "   User Defined Functions "

    ''' <summary>
    ''' Reads the PVLU security record first; its validate_dataentry flag decides whether keys
    ''' PVLU01 to PVLU03 are read as range records or keys PVLU01 to PVLU04 as list records.
    ''' booLocalUseValidation ends True if any of those records is not blank.
    ''' </summary>
    Private Sub GetUserSecurity()

        Dim PVuserkey As String
        Dim emptyUserKey As String

        Call _PVLUUserSec.LoadUserSec(ProcessRequestForUSERSEC("PVLU", 1, 70))

        booLocalUseValidation = False

        If _PVLUUserSec.validate_dataentry = "R" Then

            ' The key number is zero-padded, so i = 2 builds "PVLU02".
            For i As Integer = 1 To 3
                PVuserkey = "PVLU" & String.Format("{0:00}", i)

                _PVLURangeUserSec.all_data = New String(" "c, 8 * 6)
                Call _PVLURangeUserSec.LoadUserSec(ProcessRequestForUSERSEC(PVuserkey, 1, 70))

                emptyUserKey = New String(" "c, 8 * 6)

                ' A non-blank record turns on local validation and fills the three min/max pairs
                ' for this key's number.
                If _PVLURangeUserSec.ToString() <> emptyUserKey Then
                    booLocalUseValidation = True
                    Select Case i

                        Case 1

                            booRange1 = True

                            ' Each range field holds its minimum in the leftmost 8 characters and
                            ' its maximum in the rightmost 8, both trimmed; a 16-character value
                            ' "00001000" & "00001999" gives min "00001000" and max "00001999".
                            minRange11 = Trim(Strings.Left(_PVLURangeUserSec.range_one.ToString, 8))
                            maxRange11 = Trim(Strings.Right(_PVLURangeUserSec.range_one.ToString(), 8))
                            minRange12 = Trim(Strings.Left(_PVLURangeUserSec.range_two.ToString(), 8))
                            maxRange12 = Trim(Strings.Right(_PVLURangeUserSec.range_two.ToString(), 8))
                            minRange13 = Trim(Strings.Left(_PVLURangeUserSec.range_three.ToString(), 8))
                            maxRange13 = Trim(Strings.Right(_PVLURangeUserSec.range_three.ToString(), 8))

                        Case 2

                            booRange2 = True

                            minRange21 = Trim(Strings.Left(_PVLURangeUserSec.range_one.ToString(), 8))
                            maxRange21 = Trim(Strings.Right(_PVLURangeUserSec.range_one.ToString(), 8))
                            minRange22 = Trim(Strings.Left(_PVLURangeUserSec.range_two.ToString(), 8))
                            maxRange22 = Trim(Strings.Right(_PVLURangeUserSec.range_two.ToString(), 8))
                            minRange23 = Trim(Strings.Left(_PVLURangeUserSec.range_three.ToString(), 8))
                            maxRange23 = Trim(Strings.Right(_PVLURangeUserSec.range_three.ToString(), 8))

                        Case 3

                            booRange3 = True

                            minRange31 = Trim(Strings.Left(_PVLURangeUserSec.range_one.ToString, 8))
                            maxRange31 = Trim(Strings.Right(_PVLURangeUserSec.range_one.ToString(), 8))
                            minRange32 = Trim(Strings.Left(_PVLURangeUserSec.range_two.ToString(), 8))
                            maxRange32 = Trim(Strings.Right(_PVLURangeUserSec.range_two.ToString(), 8))
                            minRange33 = Trim(Strings.Left(_PVLURangeUserSec.range_three.ToString(), 8))
                            maxRange33 = Trim(Strings.Right(_PVLURangeUserSec.range_three.ToString(), 8))

                    End Select
                End If
            Next
        Else
            ' List records are 56 characters (8 * 7); here only their presence is recorded and no
            ' values are kept.
            For i As Integer = 1 To 4
                PVuserkey = "PVLU" & String.Format("{0:00}", i)

                _PVLUListUserSec.all_data = New String(" "c, 8 * 7)
                Call _PVLUListUserSec.LoadUserSec(ProcessRequestForUSERSEC(PVuserkey, 1, 70))

                emptyUserKey = New String(" "c, 8 * 7)

                If _PVLUListUserSec.ToString() <> emptyUserKey Then
                    booLocalUseValidation = True
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns False when data is not ready, or when not adding and the drop-down is empty, in
    ''' which case the batch is shown in the read-only text box instead.
    ''' </summary>
    Public Function GetOpenBatches() As Boolean

        If _ReadyToProcessData = False Then
            Return False
        End If

        PopulateBatchesDropDown()
        Dim TNXNumber As String
        Dim currRow As Integer
        If EntryPoint._mainForm.ucLiabilitesResults.qgResults.RowCount <> 0 Then
            TNXNumber = EntryPoint._mainForm.ucLiabilitesResults.GetCurrentTNXNumber(_currFY)
            ' The "LB #" prefix is stripped to get the row lookup key; if no row matches (-1),
            ' strBatchNumber keeps the value set earlier, for example by MoveCursor.
            currRow = EntryPoint._mainForm.ucLiabilitesResults.GetRowIndex(Replace(TNXNumber, "LB #", ""))
            If currRow <> -1 Then
                strBatchNumber = CStr(EntryPoint._mainForm.ucLiabilitesResults.qgResults.GetCellValue(5, currRow))
            End If
        End If
        ' In add mode the batch comes from the reuse preference or is left unselected, not from
        ' the current liability row.
        If [Mode] = TELTANOREnumerations.DATA_FORM_MODE.FormIsAdd Then
            If _PrefReuseBatch Then
                SelectItemByString(qcbBatchNumber, ReuseBatch, True, True, -1)
            Else
                qcbBatchNumber.SelectedIndex = -1
            End If

            ' The handler is called directly so its work runs even when the selection did not
            ' change.
            qcbBatchNumber_SelectedIndexChanged(Nothing, New EventArgs())
            qcbBatchNumber.Visible = True
            qtbBatchNumber.Visible = False
        Else
            ' With no open batches listed, the batch number is shown with its looked-up
            ' description, or with "not found".
            If qcbBatchNumber.Items.Count < 1 Then
                qcbBatchNumber.Visible = False
                qtbBatchNumber.Visible = True
                GetBatchInfo(strBatchNumber)
                If _BatchData.strBatchDesc <> "" Then
                    qtbBatchNumber.Text = strBatchNumber & " - " & _BatchData.strBatchDesc
                Else
                    qtbBatchNumber.Text = strBatchNumber & " not found"
                End If
                Return False
            Else
                SelectItemByString(qcbBatchNumber, strBatchNumber, True, True, -1)
                qcbBatchNumber_SelectedIndexChanged(Nothing, New EventArgs())
                ' A numeric batch that is not in the list is looked up directly, and its text is
                ' written to both controls so the combo still shows it.
                If qcbBatchNumber.SelectedIndex = -1 AndAlso IsNumeric(strBatchNumber) Then
                    'No batch record found in drop down. Try getting it explicitly
                    GetBatchInfo(strBatchNumber)
                    If _BatchData.strBatchDesc <> "" Then
                        qtbBatchNumber.Text = strBatchNumber & " - " & _BatchData.strBatchDesc
                        qcbBatchNumber.Text = strBatchNumber & " - " & _BatchData.strBatchDesc
                    Else
                        qtbBatchNumber.Text = strBatchNumber & " not found"
                        qcbBatchNumber.Text = strBatchNumber & " not found"
                    End If
                End If
                qcbBatchNumber.Visible = True
                qtbBatchNumber.Visible = False
                ' The refresh button follows the combo's visibility only in this branch.
                qcbBatchRefresh.Visible = qcbBatchNumber.Visible
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Wraps at both ends: "Prev" on row 0 goes to the last row and "Next" on the last row goes to
    ''' row 0. Any other value, including "Last", goes to the last row; with 5 rows, "Next" on row 4
    ''' gives row 0.
    ''' </summary>
    Private Sub MoveCursor(ByRef StrDir As String)
        ' Move to first, previous, next or last record.
        Dim cRow As Integer
        Dim Lastrow As Integer

        Dim rowPosition As Integer

        ' Held False while the row and batch data reload, and set back to True at the end.
        _loadFormDone = False
        cRow = EntryPoint._mainForm.ucLiabilitesResults.qgResults.GetCurrentRow()
        Lastrow = EntryPoint._mainForm.ucLiabilitesResults.qgResults.GetTotalRows() - 1

        Select Case StrDir
            Case "First"
                rowPosition = 0
            Case "Prev"
                If cRow = 0 Then
                    rowPosition = Lastrow
                Else
                    rowPosition = cRow - 1
                End If
            Case "Next"
                If cRow = Lastrow Then
                    rowPosition = 0
                Else
                    rowPosition = cRow + 1
                End If
            Case Else
                rowPosition = Lastrow
        End Select

        EntryPoint._mainForm.ucLiabilitesResults.qgResults.GoToRow(rowPosition)
        EntryPoint._mainForm.ucLiabilitesResults.GetLBInfo()
        strBatchNumber = CStr(EntryPoint._mainForm.ucLiabilitesResults.qgResults.GetCellValue(5, rowPosition))
        ' Without a batch environment all three batch controls are hidden and lblBatchEnvironment
        ' is shown instead.
        If _BatchData.booEnvironmentSet Then
            GetOpenBatches()
        Else
            qcbBatchRefresh.Visible = _BatchData.booEnvironmentSet
            qcbBatchNumber.Visible = _BatchData.booEnvironmentSet
            qtbBatchNumber.Visible = _BatchData.booEnvironmentSet
        End If
        lblBatchEnvironment.Visible = Not _BatchData.booEnvironmentSet

        _loadFormDone = True

    End Sub

    ''' <summary>
    ''' Binds table "Table1" of the liability's payment data to qgLB, rebuilds the 1099 combo list
    ''' and sets every row's 1099 value to "N".
    ''' </summary>
    Public Sub ShowLBDetailResults()
        Dim objcolumn As DataGridViewComboBoxColumn

        Try
            qgLB.Visible = True
            Try
                If _loadFormDone = False Then
                    _PVDetailBindingSource.DataSource = _LBData.PVInfoAsDataset
                Else
                    _loadFormDone = False
                    Try
                        _PVDetailBindingSource.DataSource = _LBData.PVInfoAsDataset
                    Finally
                        _loadFormDone = True
                    End Try
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
            _PVDetailBindingSource.DataMember = "Table1"

            ' The designer columns are added again when col1099 is missing or is not a combo
            ' column; the data source is cleared first so the columns can be added.
            If qgLB.Columns("col1099") Is Nothing OrElse qgLB.Columns("col1099").GetType().Name <> "DataGridViewComboBoxColumn" Then
                qgLB.DataSource = Nothing
                qgLB.Columns.AddRange(New DataGridViewColumn() {colAcctLookup, colAcctNumber, colPayment, _
                colDescription, colUseTax, colUseTaxAmt, col1099, colDiscount, colNetPayment, colOverdrawnAmt, colRemainBal, colFundStatus})
            End If

            qgLB.DataSource = _PVDetailBindingSource

            If qgLB.Columns.Count > 0 Then
                qgLB.Columns("colAcctNumber").HeaderText = objDistrict.AcctTitle.Trim()
                qgLB.Columns("colAcctNumber").HeaderCell.Style.Font = New Font("Courier New", 9, FontStyle.Regular)
                qgLB.Columns("colAcctNumber").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            End If

            ' An empty grid gets one blank row with its account set up; any failure here is
            ' ignored.
            If qgLB.RowCount = 0 Then
                Try
                    qgLB.AddRow()
                    SetAccountQ(0)
                Catch ex As Exception
                End Try
            End If

            If qgLB.Columns("col1099") Is Nothing Then Exit Sub
            objcolumn = qgLB.Columns(qgLB.Columns("col1099").Index)

            ' The list is a blank entry, each character of The1099stuff above a space, then "N"
            ' and "Y" if not already present; "A B" gives " ", "A", "B", "N", "Y".
            With objcolumn
                .Items.Clear()
                .Items.Add(Space(1))
                Dim myChar() As Char = UcVendorDisplay1.The1099stuff.ToCharArray
                Dim myLoopVariable As Char
                For Each myLoopVariable In myChar
                    If myLoopVariable > " "c Then
                        .Items.Add(myLoopVariable.ToString)
                    End If
                Next
                If Not .Items.Contains("N") Then
                    .Items.Add("N")
                End If
                If Not .Items.Contains("Y") Then
                    .Items.Add("Y")
                End If
            End With

            For RowCount As Integer = 0 To qgLB.RowCount - 1
                qgLB.SetCellValue(qgLB.Columns("col1099").Index, RowCount, "N")
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the colUseTax combo list from the default tax rate and the current vendor's two
    ''' use-tax rates. Returns False when data is not ready or no liability data is loaded.
    ''' </summary>
    Public Function InvokeVendorSearch(Optional ByVal ShowErrorMsg As Boolean = True) As Boolean

        If _ReadyToProcessData = False Then
            Return False
        End If

        Dim objcolumn As DataGridViewComboBoxColumn = Nothing

        Cursor.Current = Cursors.WaitCursor
        If _LBData IsNot Nothing Then

            If (qgLB.Columns("colUseTax") Is Nothing) = False Then
                objcolumn = qgLB.Columns(qgLB.Columns("colUseTax").Index)
                objcolumn.Items.Clear()

                objcolumn.Items.Add("N")
                If BlankStringValue(gDefaultTaxRate) Then
                    objcolumn.Items.Add("Y - 0.000")
                Else
                    ' The default rate is read as two integer digits and three decimal digits, so
                    ' "06250" becomes "06.250" and is converted to the decimal 6.250.
                    objcolumn.Items.Add("Y - " & CDec(Strings.Left(gDefaultTaxRate, 2) & "." & Strings.Right(gDefaultTaxRate, 3)))
                End If
            End If
            ' A failure in GetUseTax or while adding items is swallowed, and CloseProgress is then
            ' skipped.
            Try
                GetUseTax()
                ' Rates of zero or below are left out of the list.
                If _UseTax1 > 0 AndAlso objcolumn IsNot Nothing Then
                    objcolumn.Items.Add("1 - " & Format(_UseTax1, STR_00))
                End If
                If _UseTax2 > 0 AndAlso objcolumn IsNot Nothing Then
                    objcolumn.Items.Add("2 - " & Format(_UseTax2, STR_00))
                End If

                CloseProgress()
            Catch ex As Exception

            End Try

        Else
            MsgBox("No payment records found" & "", MsgBoxStyle.Exclamation)
            EntryPoint._mainForm.DisplayStatus("No payment records found", "", False, False)
            CloseProgress()
            Return False
        End If

        Cursor.Current = Cursors.Default
        ' Lets pending window messages run so the cursor change and new combo items show at once.
        Application.DoEvents()
        Return True
    End Function

    ''' <summary>
    ''' Takes the first two entries of the current vendor's UTaxRate, or zeros when there is no
    ''' vendor record.
    ''' </summary>
    Public Sub GetUseTax()
        If CurrVendorRecord IsNot Nothing Then
            _UseTax1 = CurrVendorRecord.Value.UTaxRate(0)
            _UseTax2 = CurrVendorRecord.Value.UTaxRate(1)
        Else
            _UseTax1 = 0
            _UseTax2 = 0
        End If
    End Sub


#End Region

#Region " Form & Control Events "

    ''' <summary>
    ''' Cancels the worker only if it is running and not already cancelling;
    ''' WorkerSupportsCancellation is set first because CancelAsync throws when it is False.
    ''' </summary>
    Private Sub frmLBInfo_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If BackgroundWorker2.IsBusy AndAlso Not BackgroundWorker2.CancellationPending Then
            BackgroundWorker2.WorkerSupportsCancellation = True
            BackgroundWorker2.CancelAsync()
        End If

        ' Location and size are saved only for a normal window; otherwise an empty string is
        ' passed in place of frmLBLocSize. Save failures are ignored.
        If Me.WindowState = FormWindowState.Normal Then
            Try
                SaveColumnWidthsLocSize(Me, qgLB, _LBData.frmLBColumnWidths, _LBData.frmLBLocSize, Nothing, Nothing)
            Catch ex As Exception
            End Try
        Else
            Try
                SaveColumnWidthsLocSize(Me, qgLB, _LBData.frmLBColumnWidths, "", Nothing, Nothing)
            Catch ex As Exception
            End Try
        End If

        WindowMenu_Add(Me, "", True)

        Try
            RemoveHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' If there are unsaved changes and the user does not confirm, the close is cancelled and the
    ''' validation and closing flags are cleared. Otherwise the form is marked as closing, hidden,
    ''' and _NeedASearch is cleared.
    ''' </summary>
    Private Sub frmLBInfo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If _isDirty AndAlso Not ConfirmClose("Liability (LB)") Then
            _SkipValidation = False
            _FormIsClosing = False
            e.Cancel = True
            Exit Sub
        End If
        _FormIsClosing = True
        Me.Visible = False
        _NeedASearch = False

    End Sub

#End Region

End Class
