' Supplies the vendor lookup, grid layout, permission and edit-tracking routines for the revenue
' cash form's payment grid qgPV. DoVendorLookupForGrid records the grid row in
' VendorGridLookupRow, shows the external lookup and starts BackgroundWorker1. LoadVendorRow later
' fills that row, or an explicitly given one, from the server's vendor record. CanAddRC,
' CanChangeRC and CanDeleteRC combine the form mode, application write access, user security flags
' and the header data in _RCData and _BatchData into yes/no answers. The control event handlers
' mark the form dirty and refresh the reuse choices as fields are edited.
#Region "Imports statements"

Imports System.ComponentModel
Imports System.Collections
Imports TELTANORSystem.GUI.Controls
Imports System.Drawing
Imports TELTANORSystem.DATA
Imports TELTANORSystem.SharedResourceManagers
Imports TELTANORSystem.TELTANORNetBase

#End Region

Partial Public Class frmRevCash
    Inherits System.Windows.Forms.Form
    Implements IDataForm


#Region "Routines to manipulate TELTANORGridNET data"


    ''' <summary>
    ''' Fills the name, number and 1099 cells of one grid row from the vendor record. It writes
    ''' status text on failure instead of raising an error.
    ''' </summary>
    Private Sub LoadVendorRow(ByVal VendorNumber As String, Optional ByVal RowIndex As Integer = -1, Optional ByVal SkipVendorNumber As Boolean = False)
        ' A RowIndex of -1 means "the row the lookup was started from", which
        ' DoVendorLookupForGrid stores in VendorGridLookupRow. If neither gives a row, nothing is
        ' done.
        Dim tmpRow As Integer = If(RowIndex = -1, VendorGridLookupRow, RowIndex)

        If tmpRow = -1 Then Exit Sub

        ' Unlocks the name cell first. On the not-found and inactive paths it stays editable, and
        ' only a successful load locks it again further down.
        qgPV.Rows(tmpRow).Cells(COLI_VENDORNAME).ReadOnly = False

        If _UseTxtLog Then txtLog.Text = txtLog.Text & "LoadVendorRow: getting vendor record for " & VendorNumber & vbCrLf
        Application.DoEvents()
        ' A failed server call is reported in a message box and leaves VendorRecord as Nothing, so
        ' the flow continues into the "not found" branch below.
        Dim VendorRecord As GlobalServerCalls.VendorRecord = Nothing
        Try
            VendorRecord = GlobalServerCalls.GetVendorRecord(EntryPoint._MySocketProxy, New GlobalServerCalls.GetVendorRecordParms(TELTANORClass.UserDiNo, VendorNumber))
        Catch ex As Exception
            MsgBox("error getting vendor record " & ex.Message)
        End Try

        If _UseTxtLog Then txtLog.Text = txtLog.Text & "LoadVendorRow: got vendor record" & vbCrLf
        Application.DoEvents()
        ' VendorRecord is a nullable structure, so Nothing here covers both an unknown vendor and
        ' a call that threw.
        If VendorRecord Is Nothing Then 'vendor does not exist
            DisplayStatus("Line " & (tmpRow + 1).ToString & ": Vendor " & VendorNumber & " not found")
            qgPV.SetCellValue(COLI_VENDORNAME, tmpRow, "vendor not found")
        ElseIf VendorRecord.Value.Deleted = "Y" Then
            If _UseTxtLog Then txtLog.Text = txtLog.Text & "LoadVendorRow: vendor is deleted" & vbCrLf
            DisplayStatus("Line " & (tmpRow + 1).ToString & ": Vendor " & VendorNumber & " is not active")
            ' Focus goes back to the grid only when the caller named the row explicitly. Loads
            ' driven by the lookup row leave focus where it is.
            If RowIndex >= 0 Then qgPV.Focus()
        Else
            Try
                If _UseTxtLog Then txtLog.Text = txtLog.Text & "LoadVendorRow: setting VendorName" & vbCrLf
                ' Each cell write has its own empty Try, so a failure on one cell does not stop
                ' the others from being filled.
                qgPV.SetCellValue(COLI_VENDORNAME, tmpRow, VendorRecord.Value.Name)
            Catch ex As Exception

            End Try

            ' Callers that already put the number in the cell, for example while the user is
            ' editing it, pass SkipVendorNumber to avoid writing the same value back.
            If Not SkipVendorNumber Then
                If _UseTxtLog Then txtLog.Text = txtLog.Text & "LoadVendorRow: setting vendornumber" & vbCrLf
                Try
                    qgPV.SetCellValue(COLI_VENDORNUMBER, tmpRow, VendorNumber)
                Catch ex As Exception

                End Try
            End If
            If _UseTxtLog Then txtLog.Text = txtLog.Text & "LoadVendorRow: setting 1099 flag" & vbCrLf
            Try
                qgPV.SetCellValue(COLI_1099, tmpRow, VendorRecord.Value.Ve1099Flag)
            Catch ex As Exception

            End Try

            ' The 1099 cell is first set to the flag. When the flag is "Y" and a non-blank preset
            ' exists, the preset replaces it: flag "Y" with preset "07" leaves "07", flag "Y" with
            ' a blank preset leaves "Y", and flag "N" leaves "N".
            If VendorRecord.Value.Ve1099Flag = "Y" Then
                If Trim(VendorRecord.Value.Ve1099Preset) <> "" Then
                    If _UseTxtLog Then txtLog.Text = txtLog.Text & "LoadVendorRow: setting 1099 preset" & vbCrLf
                    Try
                        qgPV.SetCellValue(COLI_1099, tmpRow, VendorRecord.Value.Ve1099Preset)
                    Catch ex As Exception

                    End Try

                Else
                    If _UseTxtLog Then txtLog.Text = txtLog.Text & "LoadVendorRow: setting 1099 flag again 1" & vbCrLf
                    Try
                        qgPV.SetCellValue(COLI_1099, tmpRow, VendorRecord.Value.Ve1099Flag)
                    Catch ex As Exception

                    End Try
                End If
            Else
                If _UseTxtLog Then txtLog.Text = txtLog.Text & "LoadVendorRow: setting 1099 flag again 2" & vbCrLf
                Try
                    qgPV.SetCellValue(COLI_1099, tmpRow, VendorRecord.Value.Ve1099Flag)
                Catch ex As Exception

                End Try
            End If
            If _UseTxtLog Then txtLog.Text = txtLog.Text & "LoadVendorRow: setting vendorname writeable" & vbCrLf
            ' After a successful load the name cell becomes read-only, since it now comes from the
            ' vendor record. The number cell stays editable so the vendor can be changed.
            CType(qgPV, DataGridView).Rows(tmpRow).Cells(COLI_VENDORNAME).ReadOnly = True
            If _UseTxtLog Then txtLog.Text = txtLog.Text & "LoadVendorRow: setting vendornumber writeable" & vbCrLf
            CType(qgPV, DataGridView).Rows(tmpRow).Cells(COLI_VENDORNUMBER).ReadOnly = False
        End If

    End Sub
    ''' <summary>
    ''' Builds a fixed-width text key from a row index. Row 7 gives "0007". PadLeft never truncates,
    ''' so row 12345 stays "12345".
    ''' </summary>
    Private Function MakeRowVendorNumberKey(ByVal RowIndex As Integer) As String
        Return RowIndex.ToString.PadLeft(4, "0"c)
    End Function

    ''' <summary>
    ''' Starts the external vendor lookup for the current grid row. The result is applied later by
    ''' the background worker, not by this method.
    ''' </summary>
    Private Sub DoVendorLookupForGrid()
        ' A visible stop button means a lookup is already running, so a second call is ignored.
        If tsbStopVendorLookup.Visible Then Exit Sub
        'load vendor lookup program
        Console.WriteLine("DoVendorLookupForGrid")
        Cursor.Current = Cursors.WaitCursor
        _SSManager.MessagePanel.Visible = True

        IsVendorLookupDone = False
        DisplayStatus("Loading vendor lookup ...")
        tsbStopVendorLookup.Visible = True

        VendorLookupWrapper.SessionID = TELTANORClass.SessionID
        VendorLookupWrapper.VendorServerPort = TELTANORClass.Port
        ' "{0:00}" pads to two digits, so district 7 becomes "07". Values with more digits pass
        ' through unchanged.
        VendorLookupWrapper.UserDI = String.Format("{0:00}", CInt(objDistrict.No))        '"01"
        VendorLookupWrapper.UserYR = String.Format("{0:00}", CInt(TELTANORClass.UserYear))        '"00"
        VendorLookupWrapper.UserSite = TELTANORClass.UserSite
        VendorLookupWrapper.DATAName = "VendorList0"
        VendorLookupWrapper.DontReturnVendor = False
        VendorLookupWrapper.VendorMaint = False
        Dim ReturnVal As Integer
        Try
            ' An exception from InitLookup is mapped to the same 12321 result as a returned 12321,
            ' so both take the cancelled path below.
            ReturnVal = VendorLookupWrapper.InitLookup()
        Catch ex As Exception
            ReturnVal = 12321
        End Try
        If ReturnVal = 12321 Then
            IsVendorLookupDone = True
            DisplayStatus("Vendor Lookup cancelled")
            tsbStopVendorLookup.Visible = False
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        ' Any other nonzero result is reported as the lookup already being open elsewhere, and the
        ' form is put back to its idle state.
        If ReturnVal <> 0 Then
            IsVendorLookupDone = True
            MsgBox("TELTANORVendorLookup is currently in use - Please close current TELTANORVendorLookup screen")
            DisplayStatus("TELTANORVendorLookup is currently in use - Please close current TELTANORVendorLookup screen")
            tsbStopVendorLookup.Visible = False
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        DisplayStatus("")
        Application.DoEvents()
        ' Rechecked after DoEvents, because events processed during that call can set
        ' IsVendorLookupDone before the lookup is shown.
        If IsVendorLookupDone Then
            DisplayStatus("Vendor Lookup cancelled")
            Exit Sub
        End If

        ' The row is captured before the lookup window opens, so the later LoadVendorRow call with
        ' RowIndex -1 fills this row even if the current row changes meanwhile.
        VendorGridLookupRow = qgPV.RowIndex
        VendorLookupWrapper.ReturnVendorAddress = True
        VendorLookupWrapper.ShowLookUp(Nothing)

        ' The IsBusy check keeps RunWorkerAsync from being called while the worker is still
        ' running, which would throw.
        If Not BackgroundWorker1.IsBusy Then
            BackgroundWorker1.RunWorkerAsync()  'start the vendor lookup process
        End If

        Cursor.Current = Cursors.Default
    End Sub


    ''' <summary>
    ''' Resets every column to the width from DefaultColumnWidth. Layout is suspended so the grid
    ''' redraws once at the end.
    ''' </summary>
    Private Sub mnuGridDefaultColumnWidths_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGridDefaultColumnWidths.Click
        Try
            With qgPV
                .SuspendLayout()
                For Each col As DataGridViewColumn In .Columns
                    col.Width = DefaultColumnWidth(col.Name)
                Next
                .ResumeLayout()
            End With
        Catch ex As Exception

        End Try
    End Sub
    Private Sub mnuDefaultColumnOrder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDefaultColumnOrder.Click
        Try
            With qgPV
                .SuspendLayout()
                ' The display order is reset to the column collection order, which undoes any
                ' columns the user dragged.
                For ColIndex As Integer = 0 To .ColumnCount - 1
                    .Columns(ColIndex).DisplayIndex = ColIndex
                Next
                .ResumeLayout()
            End With
        Catch ex As Exception

        End Try
    End Sub
    Private Sub mnuAutoSizeColumns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAutoSizeColumns.Click
        With qgPV
            Try
                'change the row height
                For Each row As DataGridViewRow In CType(.Rows, IEnumerable)
                    ' Rows are first brought back to the grid's RowHeight before columns are sized
                    ' to their content.
                    row.Height = .RowHeight
                Next

                'change the column headers height
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
                ' The header height is set by hand while resizing is enabled, and it is switched
                ' to AutoSize only after the columns are sized.
                .ColumnHeadersHeight = .RowHeight + 3


                .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
                'special handling for acct number column
                If (.Columns(COLN_ACCTNUMBER) IsNot Nothing) Then

                    Dim colIndex As Integer = .Columns(COLN_ACCTNUMBER).Index
                    Dim headerFont As System.Drawing.Font = .Columns(colIndex).InheritedStyle.Font

                    ' The account number column is sized by GetGridColumnHeaderTextWidth using the
                    ' column's inherited font, instead of keeping the AllCells width that the line
                    ' above gave it.
                    Dim widthNeededForHeaderCaption As Integer = GetGridColumnHeaderTextWidth(qgPV, "", colIndex, headerFont, 3, "X"c)
                    If .Columns(COLN_ACCTNUMBER).Width <> widthNeededForHeaderCaption Then
                        .Columns(COLN_ACCTNUMBER).Width = widthNeededForHeaderCaption
                    End If
                End If

                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            Catch ex As Exception

            End Try
        End With
    End Sub
    Private Sub mnuAutoSizeColumn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAutoSizeColumn.Click
        With qgPV
            ' With no current cell there is no column to size.
            If .CurrentCell Is Nothing Then Exit Sub

            Try
                ' The account number column gets the same header-based width as in the all-columns
                ' handler. Any other column is sized to its cell contents.
                If .CurrentCell.OwningColumn.Name = COLN_ACCTNUMBER Then
                    Dim colIndex As Integer = .Columns(COLN_ACCTNUMBER).Index
                    Dim headerFont As System.Drawing.Font = .Columns(colIndex).InheritedStyle.Font

                    Dim widthNeededForHeaderCaption As Integer = GetGridColumnHeaderTextWidth(qgPV, "", colIndex, headerFont, 3, "X"c)
                    If .Columns(colIndex).Width <> widthNeededForHeaderCaption Then
                        .Columns(colIndex).Width = widthNeededForHeaderCaption
                    End If

                Else
                    .AutoResizeColumn(.CurrentCell.ColumnIndex, DataGridViewAutoSizeColumnMode.AllCells)
                End If

            Catch ex As Exception

            End Try
        End With
    End Sub
    Private Sub mnuAutoSizeRows_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAutoSizeRows.Click
        With qgPV
            Try
                .AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
            Catch ex As Exception

            End Try
        End With
    End Sub
    Private Sub mnuAutoSizeSelectedRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAutoSizeSelectedRow.Click
        With qgPV
            Try
                ' A null current row or a negative index leaves the rows untouched.
                If .CurrentRow Is Nothing OrElse .CurrentRow.Index < 0 Then Exit Sub
                .AutoResizeRow(.CurrentRow.Index, DataGridViewAutoSizeRowMode.AllCells)
            Catch ex As Exception

            End Try
        End With
    End Sub


    'Routine added 2/1/2021
    Private Function DefaultColumnWidth(ByVal colname As String) As Integer
        ' Unknown names, and several listed ones, fall back to 100. Both lookup columns use the
        ' WM_ENDSESSION constant as their width.
        Select Case colname
            Case COLN_ACCTLOOKUP
                Return WM_ENDSESSION
            Case COLN_ACCTNUMBER
                Return 300
            Case COLN_VENDORLOOKUP
                Return WM_ENDSESSION
            Case COLN_VENDORNUMBER
                Return 54
            Case COLN_VENDORNAME
                Return 150
            Case COLN_PAYMENT
                Return 62
            Case COLN_CHECKNO
                Return 62
            Case COLN_TRANSDATE
                Return 90
            Case COLN_1099
                Return 60
            Case COLN_DISCOUNT
                Return 79
            Case COLN_NETPAYMENT
                Return 60
            Case COLN_BDGBAL
                Return 100
            Case COLN_OVERDRAWNAMT
                Return 100
            Case COLN_REMAINBAL
                Return 100
            Case COLN_FUNDSTATUS
                Return 100
            Case Else
                Return 100
        End Select
    End Function
#End Region

#Region "Routines to manipulate data"

    ''' <summary>
    ''' With no loaded data, the answer is no. With no batch environment set, the answer is yes. For
    ''' RC transactions, the trimmed, upper-cased XDdStatus must be blank, "T" or "R", so "t " is
    ''' allowed and "P" is refused. Other transaction types are always allowed.
    ''' </summary>
    Private Function IsOKToDeleteOrChangeConsideringXBatchStatus() As Boolean
        If _RCData Is Nothing Then Return False
        If Not _BatchData.booEnvironmentSet Then Return True
        If TnxType = "RC" Then
            Dim xDDstatus As String = Trim(_RCData._RevCashRCHeaderData.RevCashRCHeader.XDdStatus).ToUpper
            If xDDstatus = "" OrElse xDDstatus = "T" OrElse xDDstatus = "R" Then Return True
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' With no data loaded, the RC is treated as unpaid. An RC header with a nonzero DatePaid
    ''' matches no Return, so the function ends with the default False.
    ''' </summary>
    Private Function IsRCUnpaid() As Boolean
        If _RCData Is Nothing Then Return True
        If TnxType = "RC" Then
            If isZeroDate(_RCData._RevCashRCHeaderData.RevCashRCHeader.DatePaid) Then
                Return True
            End If
        ElseIf isZeroDate(_RCData._RevCashHeaderData.RevCashHeader.DatePaid) Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Compares the header's fiscal year, taken from the RC or the non-RC header according to
    ''' TnxType, with the logon year. No data counts as in-year.
    ''' </summary>
    Private Function IsRCInTheLogonFY() As Boolean
        If _RCData Is Nothing Then Return True
        If TnxType = "RC" Then
            If _RCData._RevCashRCHeaderData.RevCashRCHeader.YrNo = TELTANORClass.UserYear Then
                Return True
            Else
                Return False
            End If

        ElseIf _RCData._RevCashHeaderData.RevCashHeader.YrNo = TELTANORClass.UserYear Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Adding needs _mode at its default value, a writable application and the allowAddRC
    ''' permission.
    ''' </summary>
    Private Function CanAddRC() As Boolean
        If _mode = Nothing AndAlso
            SystemSecurityManager.IsApplicationWritable() AndAlso
                _RCPYMTUserSec.allowAddRC Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Changing adds three more conditions to the add rules: the RC must be in the logon year,
    ''' unpaid, and allowed by its X-batch status.
    ''' </summary>
    Private Function CanChangeRC() As Boolean
        If _mode = Nothing AndAlso SystemSecurityManager.IsApplicationWritable() AndAlso IsRCInTheLogonFY() AndAlso
            _RCPYMTUserSec.allowChangeUnpaidRC AndAlso IsRCUnpaid() AndAlso IsOKToDeleteOrChangeConsideringXBatchStatus() Then Return True

        Return False
    End Function
    ''' <summary>
    ''' retVal is True only after all permission checks pass. The batch checks below can still
    ''' return False, and those returns, except the non-RC one, set msgOUT with the reason. An
    ''' exception makes the result False without a message.
    ''' </summary>
    Private Function CanDeleteRC(ByRef msgOUT As String) As Boolean
        Dim retVal As Boolean = False
        If _mode = Nothing AndAlso SystemSecurityManager.IsApplicationWritable() AndAlso IsRCInTheLogonFY() AndAlso
            _RCPYMTUserSec.allowDeleteRC AndAlso IsRCUnpaid() AndAlso IsOKToDeleteOrChangeConsideringXBatchStatus() Then
            retVal = True

            Try
                If TnxType <> "RC" Then
                    Return False
                End If
                If _RCData Is Nothing Then Return False
                Dim RC As String = _RCData._RevCashRCHeaderData.RevCashRCHeader.No
                With _BatchData
                    ' With no batch environment there is nothing to check against, so deletion is
                    ' allowed.
                    If Not .booEnvironmentSet Then
                        Return True
                    End If
                    Dim iBatch As Integer, BatchNo As String
                    iBatch = _RCData._RevCashRCHeaderData.RevCashRCHeader.Batch
                    BatchNo = CoreRoutines.GetFixedLengthString(iBatch, 4, "0"c, False)
                    ' Batches 9000 and above can be deleted only by a super user.
                    If iBatch >= 9000 AndAlso _BCUPDTUserSec.super_user_flag <> "Y" Then
                        msgOUT = "Cannot delete because the batch is in the 9000 range"
                        Return False
                    End If
                    If _BCUPDTUserSec.super_user_flag <> "Y" Then
                        If _BCUPDTUserSec.UseHiLoBatch_flag = "Y" Then
                            Dim HiBatch As Integer, LoBatch As Integer
                            Integer.TryParse(_BCUPDTUserSec.HiBatch, HiBatch)
                            Integer.TryParse(_BCUPDTUserSec.LoBatch, LoBatch)
                            ' AndAlso binds tighter than OrElse, so the check means "above a
                            ' positive HiBatch" or "below a positive LoBatch". With Lo=100 and
                            ' Hi=500, batch 600 is refused. A HiBatch of 0 leaves no upper bound.
                            If HiBatch > 0 AndAlso iBatch > HiBatch OrElse LoBatch > 0 AndAlso iBatch < LoBatch Then
                                msgOUT = "Cannot delete because batch " & BatchNo & " is out of BCUPDT permission range"
                                Return False
                            End If

                        End If
                    End If

                    ' GetBatchInfo fills _BatchData. A _batchNo that differs from the requested
                    ' number afterwards means the batch was not found.
                    GetBatchInfo(BatchNo)
                    If ._batchNo <> BatchNo Then
                        msgOUT = "Cannot delete because the batch was not found"
                        Return False
                    End If

                    ' Blank and "S" batches must be open, and "R" and unknown types pass. For "X"
                    ' batches, the due date status of this RC must be blank, "R" or "T".
                    Select Case Trim(_BatchData._batchType).ToUpper
                        Case "", "S"
                            If ._batchStatus <> BatchInfo.BatchStatus.OPEN Then
                                msgOUT = "Cannot delete because the batch is not open"
                                Return False
                            End If
                        Case "R"
                            'ok
                        Case "X"
                            Dim xDueDateStatus As String = ""
                            Dim ddStatus As String
                            ddStatus = GetAPPTCDStatusOfTransaction(BatchNo, "RC", RC, xDueDateStatus)
                            If ddStatus <> "" AndAlso ddStatus <> "R" AndAlso ddStatus <> "T" Then
                                msgOUT = "Cannot delete because the due date status is " & xDueDateStatus
                                Return False
                            End If
                        Case Else
                            'ok
                    End Select

                End With
            Catch ex As Exception
                retVal = False
            End Try
        End If
        Return retVal

    End Function

#End Region

    ''' <summary>
    ''' Key handling is delegated to HandleFormKeyDown, which may set SuppressKeyPress.
    ''' </summary>
    Private Sub form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        HandleFormKeyDown(sender, e)
        If e.SuppressKeyPress Then Exit Sub

    End Sub


    Private Sub qtbDescription_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qtbDescription.TextChanged
        SetDirtyFlag()
    End Sub

    ''' <summary>
    ''' Leaving the description updates its reuse value. Typing has already marked the form dirty in
    ''' TextChanged.
    ''' </summary>
    Private Sub qtbDescription_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qtbDescription.Validating
        ChangeReuseValues(ReuseChoices.InvoiceDescription)
    End Sub


    Private Sub qdpInvoiceDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qdpInvoiceDate.Validating
        ' The reuse value is refreshed even when _SkipValidation is set. The dirty flag is set
        ' only when the date differs from the last one seen, and that date is then remembered.
        ChangeReuseValues(ReuseChoices.InvoiceDate)


        If _SkipValidation = True Then Exit Sub
        If qdpInvoiceDate.DateOnScreen <> _PreviousInvoiceDate Then
            _PreviousInvoiceDate = qdpInvoiceDate.DateOnScreen
            SetDirtyFlag()
        End If
    End Sub

    ''' <summary>
    ''' Any change to the date's value marks the form dirty at once, apart from the comparison made
    ''' in Validating.
    ''' </summary>
    Private Sub qdpInvoiceDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qdpInvoiceDate.ValueChanged
        SetDirtyFlag()
        ChangeReuseValues(ReuseChoices.InvoiceDate)

    End Sub

    Private Sub qcbBatchNumber_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles qcbBatchNumber.DropDownClosed
        ' Picking from the batch list counts as an edit and refreshes the batch reuse value.
        SetDirtyFlag()
        ChangeReuseValues(ReuseChoices.Batch)
    End Sub

End Class
