' Loads, redisplays and steps through payables transactions on this form, branching throughout on
' _TnxType: RC, PO and CL each have their own data, and every other type uses the AP header.
' MoveCursor picks a row in the main form's move/hold results grid and copies that row's number
' and vendor into the header for the current type, or into a new CL payment record. It then calls
' RefreshData(True, True), which re-reads the data by type and sets the hold box, vendor address,
' audit text, warrants, open batches and enabled state. cmdChange and cmdInspect switch the form
' mode and turn the hold, batch and save commands on or off from the hold state and write
' permission. GetAuditInfo and the print helpers turn the loaded data into text.
Imports TELTANORSystem.Databases
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports System.Text
Partial Public Class frmAPTMNT
    Inherits System.Windows.Forms.Form
    Implements IDataForm

    ''' <summary>
    ''' Builds text such as "&lt;type&gt; last updated &lt;date&gt; at &lt;time&gt; by  &lt;id&gt;",
    ''' then an optional batch segment, then a hold marker chosen by _TnxType. The batch environment
    ''' is fetched once and cached in _currBatchEnvironment. A failed fetch leaves it Nothing, which
    ''' drops the batch segment, and the next call tries the fetch again.
    ''' </summary>
    Private Function GetAuditInfo(ByVal auditDate As Date, ByVal auditTime As Integer, ByVal auditID As String, ByVal batchNumber As String) As String
        Dim auditInfo As New StringBuilder
        If _currBatchEnvironment Is Nothing Then
            Try
                ' Only the first environment returned is used; an empty or Nothing result throws
                ' inside the Try and ends as Nothing.
                _currBatchEnvironment = GlobalServerCalls.GetBatchEnvironments(_MySocketProxy, New GlobalServerCalls.GetBatchEnvironmentParms(UserDiNo, _CurrFY2, False))(0)
            Catch ex As Exception
                _currBatchEnvironment = Nothing
            End Try
        End If
        With auditInfo
            .Append(_TnxType & " last updated ")
            ' A zero date prints as "<unknown date>" instead of a formatted value.
            If Not isZeroDate(auditDate) Then
                .Append(FormatTELTANORDateString(auditDate))
            Else
                .Append("<unknown date>")
            End If
            .Append(" at ")
            .Append(MakeTime(auditTime))
            .Append(" by  " & auditID)
            ' The batch segment appears only when batch tracking is on. If the lookup throws or
            ' returns Nothing, the status printed is UNKNOWN.
            If Not _currBatchEnvironment Is Nothing AndAlso Not _currBatchEnvironment.BatchType = GlobalServerCalls.BatchEnvironment.BatchTypeMode.NoTracking Then
                .Append(".  [Batch: ")
                .Append(batchNumber)
                .Append("; Status: ")
                Dim tmpStatus As GlobalServerCalls.BatchRecord.BatchStatus = GlobalServerCalls.BatchRecord.BatchStatus.UNKNOWN
                Try
                    ' The fetched record is also cached in _currBatch. A Nothing result clears
                    ' that cache, while an exception leaves the earlier record in place.
                    _currBatch = GlobalServerCalls.GetBatchRecord(_MySocketProxy, New GlobalServerCalls.GetBatchRecordParms(UserDiNo, _CurrFY2, batchNumber))
                    If Not _currBatch Is Nothing Then
                        tmpStatus = _currBatch.Status
                    End If
                Catch ex As Exception
                    Console.WriteLine(ex.Message)
                End Try
                .Append(tmpStatus.ToString)
                .Append("]")
            End If
            ' The hold source differs by type. RC reads its own header, PO reads the hold column
            ' of the selected row in qgPOPaymentDetail, CL reads the current EM payment record,
            ' and every other type reads the AP header.
            If _TnxType = "RC" Then
                'look for RC Held
                If HPYesNoToBoolean(_APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.Hold) Then
                    .Append(" <" & _TnxType & " Held>")
                End If
            ElseIf _TnxType = "PO" Then
                'look for PO Payment Held
                If Not (_currPaymentRow < 0) AndAlso HPYesNoToBoolean(qgPOPaymentDetail.GetCellValue(qgPOPaymentDetail.Columns.Item("colPayHoldFlag").Index, _currPaymentRow).ToString) Then
                    .Append(" <Payment Held>")
                End If
            ElseIf _TnxType = "CL" Then
                'look for CL Payment Held
                If Not CurrEMPaymentRecord Is Nothing AndAlso HPYesNoToBoolean(CurrEMPaymentRecord.Value.Hold) Then
                    .Append(" <Payment Held>")
                End If
            Else
                'look for AP Held
                If HPYesNoToBoolean(_APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdHoldFlag) Then
                    .Append(" <" & _TnxType & " Held>")
                End If
            End If
        End With
        Return auditInfo.ToString
    End Function

    ''' <summary>
    ''' Reloads the current transaction and redraws the form. With SearchAgain, it first re-reads
    ''' from the server by type; without it, it redraws only from data already held. Inspect forces
    ''' Inspect mode before loading. While _MoveMsg is set, the "Refreshing" text is not shown and
    ''' the status is not cleared at the end; _KeepMsg also prevents that final clear.
    ''' </summary>
    Private Sub RefreshData(ByVal SearchAgain As Boolean, Optional ByVal Inspect As Boolean = False)
        IsDirty = False             'this is to prevent ShowModal from attempting to save the record again at close.
        If _MoveMsg = "" Then DisplayStatus("Refreshing Data ...")
        ' Revolving cash vendors are allowed, and required, only when the transaction type is RC.
        UcVendorDisplay1.AllowOnlyRevolvingCashVendor = (TnxType = "RC")
        UcVendorDisplay1.AllowRevolvingCashVendor = (TnxType = "RC")
        If Inspect Then SetFormMode(TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.Inspect)
        If SearchAgain Then
            'search for the data again after adding, deleting, or updating a record so we get new information
            'IMPORTANT: These are the lines that fix the moveshcedule, but we have to treat PV different than PORX, ENUM and MB
            If _TnxType = "CL" Then
                ' For CL with no current payment, the first payment of the loaded set is taken so
                ' the detail reload below has a number and year to work from.
                If Me.CurrEMPaymentRecord Is Nothing AndAlso Not CurrEMPaymentRecords Is Nothing AndAlso Not CurrEMPaymentRecords.EMPayments Is Nothing AndAlso CurrEMPaymentRecords.EMPayments.Length > 0 Then
                    Me.CurrEMPaymentRecord = CurrEMPaymentRecords.EMPayments(0)
                End If
            End If
            ' _VendorSearchIsDone stays True from here through SetValues and is cleared just
            ' before SetEnabled.
            InvokeVendorSearch(True)
            _VendorSearchIsDone = True
            'Deals with the issue when the Payable Tnx Type is PO
            If _TnxType = "PO" Then
                Dim tmpDiNo As String = UserDiNo
                Dim tmpFY As String = _CurrFY2
                Dim tmpInvNo As String
                ' If qtbTNXNo holds non-numeric text and the header PohxNo is numeric, for example
                ' "123456", the header number is used. Otherwise the text box value is passed as
                ' it is.
                If Not IsNumeric(qtbTNXNo.Text) AndAlso Not _APTMNTData Is Nothing AndAlso IsNumeric(_APTMNTData._APTMNTPOHeaderData.APTMNTPOHeader.PohxNo) Then
                    tmpInvNo = _APTMNTData._APTMNTPOHeaderData.APTMNTPOHeader.PohxNo
                Else
                    tmpInvNo = qtbTNXNo.Text
                End If
                'Use the cache version first
                Dim tmpErrsOrNoErrMsg As String() = Nothing
                ' The call with "" reads the cached copy. If it returns Nothing, a second call
                ' with "Y" forces a server read. A non-Nothing result from the last call is joined
                ' into a status message for this form and the main form, and the refresh stops
                ' without updating the display. Nothing leads on to processing the PO record.
                tmpErrsOrNoErrMsg = Me.PurchaseOrderRecord.PurchaseOrder(_MySocketProxy, tmpDiNo, tmpFY, tmpInvNo, "")
                If tmpErrsOrNoErrMsg Is Nothing Then
                    'Also try a forced Read from server
                    tmpErrsOrNoErrMsg = Me.PurchaseOrderRecord.PurchaseOrder(_MySocketProxy, tmpDiNo, tmpFY, tmpInvNo, "Y")
                End If
                If Not tmpErrsOrNoErrMsg Is Nothing Then
                    DisplayStatus(Join(tmpErrsOrNoErrMsg, " "))
                    _mainForm.DisplayStatus(Join(tmpErrsOrNoErrMsg, " "))
                    Exit Sub
                Else
                    'Maybe it found them from the Purchase Order Information
                    _APTMNTData.ProcessAPTMNTPORecord()
                End If
            ElseIf _TnxType = "CL" Then
                Dim StrYY As String = Nothing
                Dim cur1YY As String = Nothing
                If Not CurrEMPaymentRecord Is Nothing Then
                    Dim tmpEMNo As String = CurrEMPaymentRecord.Value.No
                    ' Substring(2) keeps the digits after the first two of a four-digit year. A
                    ' full year ending in 10 therefore gives cur1YY "10" and StrYY "09".
                    Dim tmpFY As Integer = CInt(GetFullYear(CurrEMPaymentRecord.Value.YrNo))
                    Dim tmpPrevFY As Integer = tmpFY - 1
                    cur1YY = CStr(tmpFY).Substring(2)
                    StrYY = CStr(tmpPrevFY).Substring(2)
                    'Need to do this because Searchmanager uses the previous fiscal year so personal property data only has a single year if its previous years its moved to cash balance
                    ' ShowEMDetail puts the form in add mode; the mode it had (Inspect on a move) is kept.
                    Dim tmpMode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE = Mode
                    _APTMNTData.ShowEMDetail(tmpEMNo, cur1YY, StrYY)
                    Mode = tmpMode
                End If
            Else
                ' RC and AP types search by district, fiscal year and the header's transaction
                ' number. For AP, a Nothing AphdNo leaves whatever TNXLoNumber was already in
                ' SearchParms.
                _APTMNTData.SearchParms.District = UserDiNo
                _APTMNTData.SearchParms.FiscalYear = _CurrFY2
                If _TnxType = "RC" Then
                    _APTMNTData.SearchParms.TNXLoNumber = _APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.No
                Else
                    If Not _APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdNo Is Nothing Then
                        _APTMNTData.SearchParms.TNXLoNumber = _APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdNo
                    End If
                End If
                ' The search runs only when GetTypeCmd returns a two-character numeric code. Any
                ' other result skips it, and the display uses the header data already held.
                Dim tmpType As String = _APTMNTData.GetTypeCmd(_TnxType)
                'this should no longer be needeed
                If tmpType.Length = 2 AndAlso IsNumeric(tmpType) Then _APTMNTData.Search(_MySocketProxy, tmpType, "01")
            End If
        Else
            ' Even without a re-search, the flag is raised so code called during the refresh sees
            ' the vendor search as done.
            _VendorSearchIsDone = True
        End If
        'Changed the next statement: qcbposition was used previously. Wrote appropriate if statement
        If _TnxType = "RC" Then
            CheckTheHoldBox(HPYesNoToBoolean(_APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.Hold))
            UcVendorDisplay1.VendorAddress = _APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.VeAddrNo
            With _APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader
                ' Only the RC and AP branches set AuditInfo here; the PO and CL branches leave it
                ' unchanged.
                AuditInfo = FormatAuditInfo("RC", .AuditDate, .AuditTime, .AuditId, .Batch.ToString, .XDdStatus, HPYesNoToBoolean(.Hold))
            End With
        ElseIf _TnxType = "PO" Then
            ' For PO, the hold box is always unchecked. Payment holds are read from the payment
            ' grid by GetAuditInfo and cmdChange.
            CheckTheHoldBox(False)
            UcVendorDisplay1.VendorAddress = _APTMNTData._APTMNTPOHeaderData.APTMNTPOHeader.PohxVeAddrNo
            'Need to refresh the the grid if we are doing a Purchase Order (inpecting)
            If (qgPV.RowCount > 0) Then
                ' Re-showing the payments for the current PV row keeps the payment grid in step
                ' with the reloaded purchase order.
                Me.ShowPOPayments(Me.qgPV.GetCurrentRow())
            End If
        ElseIf _TnxType = "CL" Then
            If Not CurrEMPaymentRecords Is Nothing AndAlso Not CurrEMPaymentRecords.EMPayments Is Nothing AndAlso CurrEMPaymentRecords.EMPayments.Length > 0 Then
                ' A row of -1 selects the first payment, and an index inside the array picks that
                ' payment. An index past the end keeps the current record: with 3 payments, row 1
                ' picks the second payment, while row 5 leaves CurrEMPaymentRecord unchanged.
                If _currPaymentRow < 0 Then
                    _currPaymentRow = 0
                    Me.CurrEMPaymentRecord = CurrEMPaymentRecords.EMPayments(_currPaymentRow)
                ElseIf CurrEMPaymentRecords.EMPayments.Length > _currPaymentRow Then
                    Me.CurrEMPaymentRecord = CurrEMPaymentRecords.EMPayments(_currPaymentRow)
                End If
                CheckTheHoldBox(HPYesNoToBoolean(Me.CurrEMPaymentRecord.Value.Hold))
                ' The batch number is held as a fixed four-character string taken from the
                ' payment's batch.
                _BatchNumber = GetFixedLengthString(Me.CurrEMPaymentRecord.Value.Batch.ToString, 4)
            Else
                ' With no payments, -1 marks that no row is selected; GetAuditInfo and cmdChange
                ' test for this before reading a payment grid.
                _currPaymentRow = -1
                Me.CurrEMPaymentRecord = Nothing
                CheckTheHoldBox(False)
            End If
            'Per client request
            UcVendorDisplay1.VendorAddress = "00"
        Else
            CheckTheHoldBox(HPYesNoToBoolean(_APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdHoldFlag))
            UcVendorDisplay1.VendorAddress = _APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdVeAddrNo
            With _APTMNTData._APTMNTHeaderData.APTMNTHeader
                AuditInfo = FormatAuditInfo(.AphdType, .AphdAuditDate, .AphdAuditTime, .AphdAuditId, .AphdBatch.ToString, .AphdXDdStatus, HPYesNoToBoolean(.AphdHoldFlag))
            End With
        End If
        ' Warrants and open batches are loaded before SetValues. The vendor-search flag is cleared
        ' before SetEnabled computes what can be edited.
        PopulateWarrantNumbers()
        LoadOpenBatches()
        SetValues()
        _VendorSearchIsDone = False
        SetEnabled()
        tsbChange.ToolTipText = "Change " & _TnxType & " [Ctrl+F9]"
        CloseProgress()
        If _MoveMsg = "" AndAlso Not _KeepMsg Then DisplayStatus("")
    End Sub

    ''' <summary>
    ''' Moves to the First, Previous, Next or last row of the main form's results grid and loads
    ''' that row's transaction. The Select Case on a fixed i of 1 provides an Exit Select path: at a
    ''' boundary without wrapping, the method leaves with a message and no reload, but still
    ''' re-enables moving and restores the cursor.
    ''' </summary>
    Private Sub MoveCursor(ByRef StrDir As String)
        Dim Msg As String = ""
        Dim i As Integer = 1
        Dim changed As Boolean = False
        Select Case i
            Case 1
                Dim newrow As Integer
                Dim currrow As Integer
                Dim lastrow As Integer
                EnableMove(False)
                ' The cursor is switched, and later restored, only if it was not already the wait
                ' cursor, so an outer wait cursor is not reset to default here.
                If Cursor.Handle <> Cursors.WaitCursor.Handle Then changed = True
                If changed Then Cursor = Cursors.WaitCursor
                ' _KeepMsg stops RefreshData and cmdChange from clearing the status text during
                ' the move; it is reset at the end.
                _KeepMsg = True
                DisplayStatus("Getting " & StrDir & " record ...")
                With _mainForm.ucTMMoveHoldPaymentsResults
                    currrow = .qgResults.GetCurrentRow()
                    lastrow = .qgResults.GetTotalRows()
                    ' Rows are zero-based, so with 5 rows lastrow is 4.
                    lastrow -= 1
                    ' On row 0 of 5, "Previous" goes to row 4 when wrapping is checked; otherwise
                    ' it stops with "Already on first record". Any direction other than the three
                    ' named, such as "Last", goes to lastrow.
                    If StrDir = "First" Then
                        newrow = 0
                    ElseIf StrDir = "Previous" Then
                        If currrow = 0 Then
                            If Me.mnuOptions_WrapRecords.CheckState = CheckState.Checked Then
                                newrow = lastrow
                            Else
                                Msg = "Already on first record"
                                Exit Select
                            End If
                        Else
                            newrow = currrow - 1
                        End If
                    ElseIf StrDir = "Next" Then
                        If currrow = lastrow Then
                            If Me.mnuOptions_WrapRecords.CheckState = CheckState.Checked Then
                                newrow = 0
                            Else
                                Msg = "Already on last record"
                                Exit Select
                            End If
                        Else
                            newrow = currrow + 1
                        End If
                    Else
                        newrow = lastrow
                    End If
                    .qgResults.GoToRow(newrow)
                    Dim tmpItemNo As String = .qgResults.GetCellValue(.qgResults.Columns.Item("colItemNo").Index, newrow).ToString
                    qtbTNXNo.Text = tmpItemNo
                    ' A non-empty _MoveMsg keeps RefreshData from replacing this text with its own
                    ' status.
                    _MoveMsg = "Getting " & tmpItemNo & " ..."
                    DisplayStatus(_MoveMsg)
                    ' DoEvents lets the status text paint before the reload blocks the form.
                    Application.DoEvents()
                    Dim tmpLastVe As String = .qgResults.GetCellValue(.qgResults.Columns.Item("colVendor").Index, newrow).ToString
                    'Changed this to populate the appropriate header pieces so that the inspect will work with the right piece of information
                    If _TnxType = "RC" Then
                        _APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.No = tmpItemNo
                        ' The vendor number is padded with zeros and cut to six characters, so
                        ' "123" becomes "123000" and "12345678" becomes "123456".
                        _APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.VeNo = (tmpLastVe & "000000").Substring(0, 6)
                    ElseIf _TnxType = "PO" Then
                        _APTMNTData._APTMNTPOHeaderData.APTMNTPOHeader.PohxNo = tmpItemNo
                        _APTMNTData._APTMNTPOHeaderData.APTMNTPOHeader.PohxVeNo = (tmpLastVe & "000000").Substring(0, 6)
                    ElseIf _TnxType = "CL" Then
                        'Added for merge of apv/pcl
                        Dim tmpEMPayment As New GLDSYS.EP_PAYMENT("")
                        tmpEMPayment.No = tmpItemNo
                        tmpEMPayment.ViVe = (tmpLastVe & "000000").Substring(0, 6)
                        ' For CL, a new payment record is built from the grid row and the search
                        ' year rather than editing a header, and the new payable starts at its
                        ' first payment.
                        tmpEMPayment.YrNo = _mainForm.ucTMMoveHoldPaymentsResults.CLSearchYear
                        Me.CurrEMPaymentRecord = New PCL020Manager.EMPaymentRecord(tmpEMPayment)
                        _currPaymentRow = -1
                    Else
                        _APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdNo = tmpItemNo
                        _APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdViVe = (tmpLastVe & "000000").Substring(0, 6)
                    End If
                End With
                ' The reload re-searches and forces Inspect mode, so moving to another record
                ' never leaves the form in Change mode.
                Me.RefreshData(True, True)
                'need to refocus the cursor back to the first row of the grid
                If Me._TnxType = "PO" Then
                    If Me.qgPOPaymentDetail.Visible AndAlso Me.qgPOPaymentDetail.RowCount > 0 Then
                        Me.qgPOPaymentDetail.GoToRow(0)
                    End If
                ElseIf Me._TnxType = "CL" Then
                    If Me.qgCLPaymentDetail.Visible AndAlso Me.qgCLPaymentDetail.RowCount > 0 Then
                        Me.qgCLPaymentDetail.GoToRow(0)
                    End If
                End If
        End Select
        ' This runs on both the normal path and the boundary path.
        EnableMove(True)
        If Msg <> "" Then
            DisplayStatus(Msg)
        End If
        _KeepMsg = False
        If changed Then Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The four toolbar and four menu navigation commands are switched together, so no new move can
    ''' start while one is loading.
    ''' </summary>
    Private Sub EnableMove(ByVal Enabled As Boolean)
        tsbFirst.Enabled = Enabled
        tsbPrevious.Enabled = Enabled
        tsbNext.Enabled = Enabled
        tsbLast.Enabled = Enabled
        mnuOptions_FirstRecord.Enabled = Enabled
        mnuOptions_PreviousRecord.Enabled = Enabled
        mnuOptions_NextRecord.Enabled = Enabled
        mnuOptions_LastRecord.Enabled = Enabled
    End Sub

    ''' <summary>
    ''' Switches to Change mode. Hold state comes from the header for RC and AP, and from the hold
    ''' column of the selected payment grid row for PO and CL, where no selected row counts as not
    ''' held.
    ''' </summary>
    Private Sub cmdChange()
        Dim blnIsHeld As Boolean
        If _TnxType = "RC" Then
            blnIsHeld = HPYesNoToBoolean(_APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.Hold)
        ElseIf _TnxType = "PO" Then
            If _currPaymentRow >= 0 Then
                blnIsHeld = HPYesNoToBoolean(qgPOPaymentDetail.GetCellValue(qgPOPaymentDetail.Columns.Item("colPayHoldFlag").Index, _currPaymentRow).ToString)
            Else
                blnIsHeld = False
            End If
        ElseIf _TnxType = "CL" Then
            If _currPaymentRow >= 0 Then
                blnIsHeld = HPYesNoToBoolean(qgCLPaymentDetail.GetCellValue(qgCLPaymentDetail.Columns.Item("colCLHold").Index, _currPaymentRow).ToString)
            Else
                blnIsHeld = False
            End If
        Else
            blnIsHeld = HPYesNoToBoolean(_APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdHoldFlag)
        End If
        If Not _KeepMsg Then DisplayStatus("")
        Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.Change
        DisplayMode(Mode)
        qcbBatchNumber.Editable = True
        ' A held item offers only Reset and Move to Batch, which need write access; the menu Move
        ' to Batch also needs a batch environment. An item that is not held offers only Set.
        If blnIsHeld Then
            mnuOptions_SetHoldFlag.Enabled = False
            mnuOptions_ResetHoldFlag.Enabled = True
            mnuOptions_MoveToBatch.Enabled = (SystemSecurityManager.IsApplicationWritable AndAlso _BatchData.booEnvironmentSet)
            tsbSetHoldFlag.Enabled = False
            tsbResetHoldFlag.Enabled = SystemSecurityManager.IsApplicationWritable
            tsbMoveToBatch.Enabled = SystemSecurityManager.IsApplicationWritable
        Else
            mnuOptions_SetHoldFlag.Enabled = True
            mnuOptions_ResetHoldFlag.Enabled = False
            mnuOptions_MoveToBatch.Enabled = False
            tsbSetHoldFlag.Enabled = SystemSecurityManager.IsApplicationWritable
            tsbResetHoldFlag.Enabled = False
            tsbMoveToBatch.Enabled = False
        End If
        mnuOptions_SaveAndStay.Enabled = SystemSecurityManager.IsApplicationWritable
        mnuOptions_SaveAndReturn.Enabled = SystemSecurityManager.IsApplicationWritable
        tsbSaveandReturn.Enabled = SystemSecurityManager.IsApplicationWritable
        tsbSaveandStay.Enabled = SystemSecurityManager.IsApplicationWritable
        mnuOptions_Change.Enabled = False
        mnuOptions_Inspect.Enabled = True
        tsbChange.Enabled = False
        tsbInspect.Enabled = True
        ' SetEnabled runs last so field-level enabling reflects the new Change mode.
        SetEnabled()
    End Sub

    ''' <summary>
    ''' Switches to read-only Inspect mode: hold, batch and save commands are disabled and the batch
    ''' number cannot be edited. Change is offered only with write access, and unlike cmdChange this
    ''' method does not call SetEnabled.
    ''' </summary>
    Private Sub cmdInspect()
        If Not _KeepMsg Then DisplayStatus("")
        Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.Inspect
        DisplayMode(Mode)
        tsbMoveToBatch.Enabled = False
        tsbSetHoldFlag.Enabled = False
        tsbResetHoldFlag.Enabled = False
        mnuOptions_SetHoldFlag.Enabled = False
        mnuOptions_ResetHoldFlag.Enabled = False
        mnuOptions_MoveToBatch.Enabled = False
        qcbBatchNumber.Editable = False
        mnuOptions_SaveAndStay.Enabled = False
        mnuOptions_SaveAndReturn.Enabled = False
        tsbSaveandReturn.Enabled = False
        tsbSaveandStay.Enabled = False
        mnuOptions_Change.Enabled = SystemSecurityManager.IsApplicationWritable
        mnuOptions_Inspect.Enabled = False
        tsbChange.Enabled = SystemSecurityManager.IsApplicationWritable
        tsbInspect.Enabled = False
    End Sub

    ''' <summary>
    ''' Fills the warrant drop-down with warrants for the current transaction number by type. For
    ''' CL, it uses CurrPayablesRecord's number, or "000000" when there is no record or its number
    ''' is empty.
    ''' </summary>
    Private Sub PopulateWarrantNumbers()
        Dim warrants As Dictionary(Of String, GlobalServerCalls.WarrantInfo)
        Dim tmpCLNo As String
        If _TnxType = "RC" Then
            warrants = GlobalServerCalls.GetWarrants(_MySocketProxy, New GlobalServerCalls.GetWarrantsRequestBuffer(UserDiNo, _CurrFY2, _TnxType, _APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.No))
        ElseIf _TnxType = "PO" Then
            warrants = GlobalServerCalls.GetWarrants(_MySocketProxy, New GlobalServerCalls.GetWarrantsRequestBuffer(UserDiNo, _CurrFY2, _TnxType, _APTMNTData._APTMNTPOHeaderData.APTMNTPOHeader.PohxNo))
        ElseIf _TnxType = "CL" Then
            tmpCLNo = "000000"
            If Not CurrPayablesRecord Is Nothing AndAlso CurrPayablesRecord.Value.No <> "" Then tmpCLNo = CurrPayablesRecord.Value.No
            warrants = GlobalServerCalls.GetWarrants(_MySocketProxy, New GlobalServerCalls.GetWarrantsRequestBuffer(UserDiNo, _CurrFY2, _TnxType, tmpCLNo))
        Else
            warrants = GlobalServerCalls.GetWarrants(_MySocketProxy, New GlobalServerCalls.GetWarrantsRequestBuffer(UserDiNo, _CurrFY2, _TnxType, _APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdNo))
        End If
        With qcbWarrantNo
            .Clear()
            ' The label is synced right after clearing, so it matches the emptied list even when
            ' no warrants come back.
            Me.qlWarrantNo.Text = Me.qcbWarrantNo.Text
            If Not warrants Is Nothing AndAlso warrants.Count > 0 Then
                For Each de As KeyValuePair(Of String, GlobalServerCalls.WarrantInfo) In warrants
                    Dim tmpText As String = de.Key
                    Dim tmpValue As String = de.Value.ToString
                    ' An entry whose key or value text is blank after trimming is skipped.
                    If Not String.IsNullOrEmpty(Trim(tmpText)) AndAlso Not String.IsNullOrEmpty(Trim(tmpValue)) Then .AddItem(de.Value.ToString, de.Key)
                Next de
                ' The first warrant is selected, and the label mirrors it.
                If .ListCount > 0 Then Me.qcbWarrantNo.SelectedIndex = 0
                Me.qlWarrantNo.Text = Me.qcbWarrantNo.Text
            End If
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the PV grid's 1099 drop-down column: a blank first, then each character of the
    ''' vendor's The1099stuff above a space, then N and Y if they are not already present. For "A
    ''' B", the items are " ", "A", "B", "N", "Y". It also refreshes _currVendorHoldMessageInfo from
    ''' the vendor display.
    ''' </summary>
    Private Sub Populate1099Flags()
        'Tracker 0001987
        Dim c99Col As DataGridViewComboBoxColumn = CType(qgPV.Columns("col1099"), DataGridViewComboBoxColumn)

        Try
            c99Col.Items.Clear()
        Catch ex As Exception
            'do nothing
        End Try

        c99Col.Items.Add(Space(1))
        _currVendorHoldMessageInfo = Me.UcVendorDisplay1.GetCurrVendorHoldMessageInfo(_MySocketProxy, UserDiNo, UserYear)
        'Tracker 3377
        'Add Case statements for different 1099s by department
        For Each c99 As Char In Me.UcVendorDisplay1.The1099stuff.ToCharArray
            ' Characters are compared by code, so spaces and control characters are dropped.
            If c99 > CChar(Space(1)) Then c99Col.Items.Add(c99.ToString)
        Next
        If Not c99Col.Items.Contains("N") Then c99Col.Items.Add("N")
        If Not c99Col.Items.Contains("Y") Then c99Col.Items.Add("Y")
    End Sub

    Private Sub Instaprint()
        ' When no save location is set, files go to an InstaPrintData folder under the
        ' application's startup folder.
        If inpMain.FileSaveLocation Is Nothing OrElse inpMain.FileSaveLocation.Trim = "" Then inpMain.FileSaveLocation = Application.StartupPath & "\InstaPrintData\"
        inpMain.ClearText()
        inpMain.AddLine(InspectDetailString())
        inpMain.ShowInstaPrint()
    End Sub

    ''' <summary>
    ''' Joins the header text and the detail text, then the audit label text on a new line, but only
    ''' while that label is visible.
    ''' </summary>
    Private Function InspectDetailString() As String
        Dim sb1 As New StringBuilder
        sb1.Append(PVHeaderString)
        PVDetailString()
        sb1.Append(PVDetailString)
        If lblAuditInfo.Visible Then
            sb1.AppendLine()
            sb1.Append(lblAuditInfo.Text)
        End If
        Return sb1.ToString
    End Function

    Private Function PVDetailString() As String
        Dim StrPVDetail As New StringBuilder
        Dim tmpFrontSpace As Integer = 0
        If qgPV.RowCount > 0 Then
            StrPVDetail.Append(BuildPVTable)
        Else
            ' The placeholder is centred on a line about 93 characters wide: 46.5 - 28/2 = 32.5,
            ' and CInt rounds it to even, giving 32 leading spaces.
            tmpFrontSpace = CInt(46.5 - "***No Pay Voucher Records***".Length / 2)
            StrPVDetail.Append(Space(tmpFrontSpace))
            StrPVDetail.AppendLine("***No Pay Voucher Records***")
        End If
        Return StrPVDetail.ToString
    End Function

End Class
