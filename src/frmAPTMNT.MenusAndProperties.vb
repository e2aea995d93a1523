' Event handlers and properties for a payment maintenance form that shows either a purchase-order
' ("PO") grid or a claim ("CL") grid of payments. Each grid's RowEnter handler copies the entered
' payment's hold flag and batch into the hold checkbox and batch text box, then calls SetEnabled
' for that row; a Static flag in each handler drops RowEnter events raised while the handler is
' still working. The menu items do the work and most toolbar buttons forward to them with
' PerformClick. Grid output and Instaprint go the other way, from menu item to toolbar button.
' Setting TnxType picks the visible grid and, for non-claim types, the fiscal year and district,
' while setting CurrPayablesRecord derives the fiscal year and district for claims.
' ReadyToProcessData asks about unsaved changes and checks user security before data is reloaded.
Imports System.ComponentModel
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Partial Public Class frmAPTMNT
    Inherits System.Windows.Forms.Form
    Implements IDataForm

    ''' <summary>
    ''' Runs only after a split (_DidSplit) and only for PO transactions. It compares the paid date
    ''' of the previously entered row (_currPaymentRow) with the new row, then syncs the hold box
    ''' and batch, and calls SetEnabled only if the hold, batch or paid state changed.
    ''' </summary>
    Private Sub qgPOPaymentDetail_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgPOPaymentDetail.RowEnter
        ' Static, so it keeps its value between calls; it is set while the grid is disabled and
        ' DoEvents pumps messages, so a RowEnter raised during that pump is ignored instead of
        ' re-entering.
        Static RowIsBlocked As Boolean = False
        Dim HoldChanged As Boolean
        Dim BatchChanged As Boolean
        Dim PaidChanged As Boolean
        Dim currBatchNumber As String
        Dim CursorWasOnGrid As Boolean

        If _DidSplit AndAlso (Not RowIsBlocked) _
            AndAlso (_TnxType = "PO") Then

            ' The row must lie inside the grid and the grid must have at least two columns before
            ' any GetCellValue call is made.
            If (e.RowIndex >= 0) AndAlso (e.RowIndex <= qgPOPaymentDetail.GetTotalRows - 1) _
                AndAlso (qgPOPaymentDetail.Columns.Count >= 2) Then

                'see if the row has been changed
                If _currPaymentRow < 0 Then
                    ' A negative _currPaymentRow means no row was entered before, so the first
                    ' entry always counts as a paid change and SetEnabled runs for it.
                    PaidChanged = True
                ElseIf _currPaymentRow <> e.RowIndex Then
                    ' Old row has no usable date: the paid state changes only if the new row holds
                    ' any non-null value, e.g. old blank and new 01/15 sets PaidChanged.
                    If (qgPOPaymentDetail.GetCellValue(Me.qgPOPaymentDetail.Columns("colPayDatePaid").Index, _currPaymentRow) Is System.DBNull.Value) OrElse _
                            (Not IsDate(qgPOPaymentDetail.GetCellValue(Me.qgPOPaymentDetail.Columns("colPayDatePaid").Index, _currPaymentRow))) Then
                        If (qgPOPaymentDetail.GetCellValue(Me.qgPOPaymentDetail.Columns("colPayDatePaid").Index, e.RowIndex) IsNot System.DBNull.Value) Then
                            PaidChanged = True
                        End If
                    Else
                        'old date is there
                        If (qgPOPaymentDetail.GetCellValue(Me.qgPOPaymentDetail.Columns("colPayDatePaid").Index, e.RowIndex) Is System.DBNull.Value) Then
                            ' Old row had a date but the new row is null, so the paid state went
                            ' from dated to blank.
                            PaidChanged = True
                        ElseIf (CDate(qgPOPaymentDetail.GetCellValue(Me.qgPOPaymentDetail.Columns("colPayDatePaid").Index, _currPaymentRow)) <> _
                                CDate(qgPOPaymentDetail.GetCellValue(Me.qgPOPaymentDetail.Columns("colPayDatePaid").Index, e.RowIndex))) Then
                            ' Both rows hold dates and they differ once converted with CDate; the
                            ' same day in both rows leaves PaidChanged False.
                            PaidChanged = True
                        End If
                    End If
                End If
                ' Updated only after the comparison above, which still needed the previous row;
                ' everything below reads the newly entered row.
                _currPaymentRow = e.RowIndex
                ' Trace output to the console only; it has no effect on the form.
                Console.WriteLine("qgPOPaymentDetail_RowEnter(col " + e.ColumnIndex.ToString + ", row " + e.RowIndex.ToString + ")")

                'deal with the hold box
                If qgPOPaymentDetail.GetCellValue(Me.qgPOPaymentDetail.Columns("colPayHoldFlag").Index, _currPaymentRow).ToString = "Y" Then
                    ' HoldChanged is worked out before CheckTheHoldBox sets the box, because
                    ' afterwards the box would always match the row.
                    HoldChanged = Not (qcbHoldFlag.CheckState = CheckState.Checked)
                    CheckTheHoldBox(True)
                Else
                    HoldChanged = qcbHoldFlag.CheckState <> CheckState.Unchecked
                    CheckTheHoldBox(False)
                End If

                If (_currPaymentRow >= 0) Then
                    ' A blank batch becomes "0000" so it compares in the same four-character form
                    ' as _BatchNumber.
                    currBatchNumber = qgPOPaymentDetail.GetCellValue(Me.qgPOPaymentDetail.Columns("colPayBatch").Index, _currPaymentRow).ToString
                    If CoreRoutines.BlankStringValue(currBatchNumber) Then currBatchNumber = "0000"
                Else
                    currBatchNumber = "0000"
                End If
                ' _BatchNumber holds the batch last shown, so equal values mean the lookup, wait
                ' and audit refresh below are skipped.
                BatchChanged = (currBatchNumber <> _BatchNumber)

                'if the batch has changed
                'get the description, find the batch number in the array
                If BatchChanged Then
                    Me.Cursor = Cursors.WaitCursor
                    ' Blocks nested RowEnter handling until the batch work below finishes.
                    RowIsBlocked = True
                    _BatchDesc = ""
                    ' Items are read as a four-character batch number followed by the description
                    ' from character 8, e.g. "0123 - Supplies" gives "0123" and "Supplies".
                    For idx As Integer = 0 To qcbBatchNumber.Items.Count - 1
                        If Mid(qcbBatchNumber.Items.Item(idx).ToString, 1, 4) = currBatchNumber Then
                            _BatchDesc = Mid(qcbBatchNumber.Items.Item(idx).ToString, 8)
                            Exit For
                        End If
                    Next idx

                    ' An empty _BatchDesc means no item matched (or the match had no description),
                    ' and the text box reports the batch as not found.
                    If _BatchDesc <> "" Then
                        qtbBatchNumber.Text = currBatchNumber & " - " & _BatchDesc
                    Else
                        qtbBatchNumber.Text = currBatchNumber & " not found"
                    End If

                    'if we're on the grid (but not on the batch number box), make sure the disable doesn't take the cursor away from the grid
                    CursorWasOnGrid = qgPOPaymentDetail.Focused
                    qgPOPaymentDetail.Enabled = False
                    ' Waits for _BatchData to finish while keeping the window responsive; the grid
                    ' stays disabled and RowIsBlocked ignores any RowEnter raised meanwhile.
                    Do While _BatchData.IsBusy
                        Application.DoEvents()
                    Loop
                    ' The AuditInfo setter writes straight to lblAuditInfo, built from the PO
                    ' header's audit date, time and id plus the new batch.
                    AuditInfo = GetAuditInfo(_APTMNTData._APTMNTPOHeaderData.APTMNTPOHeader.PohxAuditDate, _
                                             _APTMNTData._APTMNTPOHeaderData.APTMNTPOHeader.PohxAuditTime, _
                                             _APTMNTData._APTMNTPOHeaderData.APTMNTPOHeader.PohxAuditId, _
                                             currBatchNumber)
                    ' Stored only after the audit text is built, so the next row entry compares
                    ' against this batch.
                    _BatchNumber = currBatchNumber
                    qgPOPaymentDetail.Enabled = True
                    ' Disabling the grid can move focus away from it, so focus goes back to the
                    ' grid only if the grid had it before.
                    If CursorWasOnGrid Then qgPOPaymentDetail.Focus()
                    Me.Cursor = Cursors.Default
                    RowIsBlocked = False
                End If

                ' SetEnabled is skipped when nothing relevant changed, so moving between rows with
                ' the same hold, batch and paid state does no extra work.
                If (HoldChanged Or BatchChanged Or PaidChanged) Then
                    Console.WriteLine("qgPOPaymentDetail_RowEnter (HoldChanged=" & _
                                      HoldChanged.ToString & ", BatchChanged=" & _
                                      BatchChanged.ToString & ", PaidChanged=" & _
                                      PaidChanged.ToString & ")")
                    SetEnabled(_currPaymentRow)
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Claim rows are read from CurrEMPaymentRecords.EMPayments by grid row index, so the grid rows
    ''' and that array must stay in the same order; unlike the PO handler this one needs no split
    ''' and calls SetEnabled on every entry.
    ''' </summary>
    Private Sub qgCLPaymentDetail_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgCLPaymentDetail.RowEnter
        Static RowIsBlocked As Boolean = False

        If (Not RowIsBlocked) AndAlso (_TnxType = "CL") Then
            ' The index must fit both the grid and the payments array, and the array must exist.
            If (e.RowIndex >= 0) AndAlso (e.RowIndex <= qgCLPaymentDetail.GetTotalRows - 1) AndAlso (CurrEMPaymentRecords.EMPayments IsNot Nothing AndAlso e.RowIndex < CurrEMPaymentRecords.EMPayments.Length) Then
                If e.RowIndex >= 0 Then
                    RowIsBlocked = True
                    _currPaymentRow = e.RowIndex
                    ' Keeps the entered payment in CurrEMPaymentRecord; its Value supplies the
                    ' hold and batch read below.
                    CurrEMPaymentRecord = CurrEMPaymentRecords.EMPayments(_currPaymentRow)
                    CheckTheHoldBox(HPYesNoToBoolean(CurrEMPaymentRecord.Value.Hold))
                    With CurrEMPaymentRecord.Value
                        ' The batch becomes a four-character string with '0' as the fill
                        ' character, so it can match the four-character prefix of the batch combo
                        ' items.
                        _BatchNumber = CoreRoutines.GetFixedLengthString(.Batch.ToString, 4, "0"c, False)
                    End With
                    Dim idx As Integer
                    ' FindString returns the first combo item that starts with the batch number,
                    ' or -1 if none does.
                    idx = qcbBatchNumber.FindString(_BatchNumber)
                    If (idx >= 0) Then
                        Dim CurrBatchDataTag As GlobalServerCalls.BatchMetaData
                        ' The item's tag carries the batch metadata, whose trimmed Description is
                        ' shown next to the number.
                        CurrBatchDataTag = TryCast(qcbBatchNumber.ListItemTag(idx), GlobalServerCalls.BatchMetaData)
                        qtbBatchNumber.Text = _BatchNumber & " - " & CurrBatchDataTag.Description.Trim
                    Else
                        ' The batch is not in the combo, so the server is asked for it by the
                        ' user's district, the two-digit fiscal year and the batch. A null record,
                        ' an empty description or any exception all show "not found", and no error
                        ' leaves the event handler.
                        Try
                            Dim GetBatchRecordParms As New GlobalServerCalls.GetBatchRecordParms(TELTANORClass.UserDiNo, _CurrFY2, _BatchNumber)
                            Dim currBatchRec As GlobalServerCalls.BatchRecord
                            currBatchRec = GlobalServerCalls.GetBatchRecord(EntryPoint._MySocketProxy, GetBatchRecordParms)
                            If (currBatchRec Is Nothing) Then
                                qtbBatchNumber.Text = _BatchNumber & " not found"
                            Else
                                _BatchDesc = currBatchRec.Value.Desc
                                If _BatchDesc <> "" Then
                                    qtbBatchNumber.Text = _BatchNumber & " - " & _BatchDesc
                                Else
                                    qtbBatchNumber.Text = _BatchNumber & " not found"
                                End If
                            End If
                        Catch ex As Exception
                            qtbBatchNumber.Text = _BatchNumber & " not found"
                        End Try
                    End If
                    SetEnabled(e.RowIndex)
                    RowIsBlocked = False
                End If

            End If
        End If
    End Sub


    ''' <summary>
    ''' When the typed text matches no item, the first four characters are cut down to their leading
    ''' digits and zero-padded to four, e.g. "12a" gives "12" and then "0012". That value is
    ''' selected if found. Nothing is done when Mode is 0.
    ''' </summary>
    Private Sub qcbBatchNumber_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qcbBatchNumber.Validating

        If Me.Mode <> 0 Then
            DisplayStatus("")

            If qcbBatchNumber.SelectedIndex < 0 Then
                Dim SearchString As String = Mid(qcbBatchNumber.Text, 1, 4).Trim
                Dim ResultString As String = ""
                If SearchString <> "" Then

                    'Validate Text entered
                    Dim i As Integer, cString As String

                    'Keep only the numeric values in string and pad it out.
                    For i = 1 To SearchString.Length
                        cString = Mid(SearchString, i, 1)
                        If IsNumeric(cString) Then
                            ResultString = ResultString & cString
                        Else
                            Exit For
                        End If
                    Next

                    If ResultString.Length < 4 Then
                        ResultString = ResultString.PadLeft(4, "0"c)
                    End If

                    SelectItemByString(qcbBatchNumber, ResultString, True, True, -1)
                    ' Runs the selection-change handler explicitly after the lookup, with Nothing
                    ' as the sender.
                    qcbBatchNumber_SelectedIndexChanged(Nothing, New System.EventArgs)

                    ' No match clears the text and reports it in the status bar; e.Cancel is not
                    ' set, so focus can still leave the combo.
                    If qcbBatchNumber.SelectedIndex = -1 Then
                        qcbBatchNumber.Text = ""
                        DisplayStatus("Batch " & ResultString & " not found")

                    End If
                End If

            End If

        End If
    End Sub

    Private Sub mnuFile_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        mnuFile_Exit.Click, tsbExit.Click
        DisplayStatus("")
        ' _FormIsClosing is set only when there are no unsaved changes; with changes pending it
        ' keeps its earlier value and Close is still called.
        If IsDirty = False Then _FormIsClosing = True
        Me.Close()
    End Sub

    Private Sub mnuOptions_Change_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions_Change.Click
        SetFormMode(DATA_FORM_MODE.CHANGE_MODE)
    End Sub

    ''' <summary>
    ''' With unsaved changes, the user must confirm the mode change first. The dirty flag is cleared
    ''' both before and after RefreshData, so values loaded during the refresh leave the form clean.
    ''' </summary>
    Private Sub mnuOptions_Inspect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions_Inspect.Click
        If (_IsDirty = False) OrElse (ConfirmChangeOfMode(Mode, DATA_FORM_MODE.INSPECT_MODE)) Then
            SetFormMode(DATA_FORM_MODE.INSPECT_MODE)
            ClearDirtyFlag()
            RefreshData(True, True)
            ClearDirtyFlag()
        End If
    End Sub


    ''' <summary>
    ''' Mode is saved and put back after SetHoldFlag, whatever the action did to it. SetEnabled(-1)
    ''' then refreshes the controls, and the wait cursor set here is reset at the end.
    ''' </summary>
    Private Sub mnuOptions_SetHoldFlag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions_SetHoldFlag.Click
        Dim SaveMode As DATA_FORM_MODE

        SaveMode = Mode
        Me.Cursor = Cursors.WaitCursor
        DisplayStatus("Setting Hold Flag ...")
        SetHoldFlag()
        Mode = SaveMode
        SetEnabled(-1)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same save, act, restore pattern as the set-hold handler, around ResetHoldFlag.
    ''' </summary>
    Private Sub mnuOptions_ResetHoldFlag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions_ResetHoldFlag.Click
        Dim SaveMode As DATA_FORM_MODE

        SaveMode = Mode
        Me.Cursor = Cursors.WaitCursor
        DisplayStatus("Resetting Hold Flag ...")
        ResetHoldFlag()
        Mode = SaveMode
        SetEnabled(-1)
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Same save, act, restore pattern, around MoveToBatch.
    ''' </summary>
    Private Sub mnuOptions_MoveToBatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions_MoveToBatch.Click

        Dim SaveMode As DATA_FORM_MODE

        SaveMode = Mode
        Me.Cursor = Cursors.WaitCursor
        DisplayStatus("Moving to new batch ...")
        MoveToBatch()
        Mode = SaveMode
        SetEnabled(-1)
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Record navigation goes through MoveCursor with a direction word, and the mouse cursor is set
    ''' back to default afterwards; the next three handlers do the same for the other directions.
    ''' </summary>
    Private Sub mnuOptions_FirstRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions_FirstRecord.Click
        MoveCursor("First")
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub mnuOptions_LastRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions_LastRecord.Click
        MoveCursor("Last")
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub mnuOptions_NextRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions_NextRecord.Click
        MoveCursor("Next")
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub mnuOptions_PreviousRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions_PreviousRecord.Click
        MoveCursor("Previous")
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Only the Previous and Next tooltips change here, to match the wrap item's current check
    ''' state.
    ''' </summary>
    Private Sub mnuOptions_WrapRecords_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions_WrapRecords.Click
        If mnuOptions_WrapRecords.CheckState = CheckState.Checked Then
            mnuOptions_PreviousRecord.ToolTipText = "Previous" & vbCrLf & "(wrap to last record)"
            mnuOptions_NextRecord.ToolTipText = "Next" & vbCrLf & "(wrap to first record)"
        Else
            mnuOptions_PreviousRecord.ToolTipText = "Previous" & vbCrLf & "(no wrap)"
            mnuOptions_NextRecord.ToolTipText = "Next" & vbCrLf & "(no wrap)"
        End If
    End Sub
    Private Sub mnuOptions_PrintScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions_PrintScreen.Click
        PrintForm(Me)
    End Sub

    ''' <summary>
    ''' Unlike the other pairs, this menu item forwards to its toolbar button, which does the grid
    ''' output.
    ''' </summary>
    Private Sub mnuOptions_GridOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions_GridOutput.Click
        tsbGridOutput.PerformClick()
    End Sub

    Private Sub mnuOptions_Instaprint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions_Instaprint.Click
        tsbInstaprint.PerformClick()
    End Sub

    ''' <summary>
    ''' Toolbar buttons forward to the matching menu items with PerformClick, so each action's code
    ''' lives in the menu handler.
    ''' </summary>
    Private Sub tsbChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbChange.Click
        mnuOptions_Change.PerformClick()
    End Sub

    Private Sub tsbInspect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbInspect.Click
        mnuOptions_Inspect.PerformClick()
    End Sub

    Private Sub tsbSetHoldFlag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSetHoldFlag.Click
        mnuOptions_SetHoldFlag.PerformClick()
    End Sub

    Private Sub tsbResetHoldFlag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbResetHoldFlag.Click
        mnuOptions_ResetHoldFlag.PerformClick()
    End Sub

    Private Sub tsbMoveToBatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbMoveToBatch.Click
        mnuOptions_MoveToBatch.PerformClick()
    End Sub
    Private Sub tsbFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbFirst.Click
        mnuOptions_FirstRecord.PerformClick()
    End Sub

    Private Sub tsbLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLast.Click
        mnuOptions_LastRecord.PerformClick()
    End Sub

    Private Sub tsbNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNext.Click
        mnuOptions_NextRecord.PerformClick()
    End Sub

    Private Sub tsbPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrevious.Click
        mnuOptions_PreviousRecord.PerformClick()
    End Sub

    Private Sub tsbPrintScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintScreen.Click
        mnuOptions_PrintScreen.PerformClick()
    End Sub

    Private Sub tsbGridOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbGridOutput.Click
        ' Grid output is done by the qgPV grid control itself.
        Me.qgPV.OutputGrid()
    End Sub
    Private Sub tsbInstaprint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbInstaprint.Click
        Instaprint()
    End Sub

    Friend Property CurrVendorAddtlAddresses() As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord)
        Get
            Return _currVendorAddtlAddresses
        End Get
        Set(ByVal value As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord))
            _currVendorAddtlAddresses = value
        End Set
    End Property

    Friend Property CurrVendorRecord() As GlobalServerCalls.VendorRecord
        Get
            Return _currVendorRecord
        End Get
        Set(ByVal value As GlobalServerCalls.VendorRecord)
            _currVendorRecord = value
        End Set
    End Property

    ''' <summary>
    ''' The array in this record set is indexed by claim grid row in qgCLPaymentDetail_RowEnter.
    ''' </summary>
    Public Property CurrEMPaymentRecords() As PCL020Manager.EMPaymentRecords
        Get
            Return _currEMPaymentRecords
        End Get
        Set(ByVal value As PCL020Manager.EMPaymentRecords)
            _currEMPaymentRecords = value
        End Set
    End Property

    Public Property CurrEMPaymentRecord() As PCL020Manager.EMPaymentRecord
        Get
            Return _currEMPaymentRecord
        End Get
        Set(ByVal Value As PCL020Manager.EMPaymentRecord)
            _currEMPaymentRecord = Value
        End Set
    End Property


    ''' <summary>
    ''' District records of the user's district by district and 2-digit fiscal year
    ''' (UserDiNo &amp; "24"), from the districts dictionary, fetched once from the server.
    ''' </summary>
    Private ReadOnly Property dctDistrict() As Dictionary(Of String, TELTANORSystem.Databases.GLDSYS.DISTRICT)
        Get
            ' A new dictionary is built on every read, so each use of this property walks all the
            ' districts again.
            Dim result As New Dictionary(Of String, TELTANORSystem.Databases.GLDSYS.DISTRICT)
            ' The shared district cache on EntryPoint is fetched from the server only when it is
            ' null or empty.
            If EntryPoint._GLDSYSDistrictsDictionary Is Nothing OrElse EntryPoint._GLDSYSDistrictsDictionary.Count = 0 Then
                EntryPoint._GLDSYSDistrictsDictionary = GlobalServerCalls.GetGLDSYSDistrictsDictionary(EntryPoint._MySocketProxy)
            End If
            ' An empty dictionary is returned when the cache is still null or the user's district
            ' number is not numeric.
            If EntryPoint._GLDSYSDistrictsDictionary Is Nothing OrElse Not IsNumeric(TELTANORClass.UserDiNo) Then
                Return result
            End If
            For Each d As GlobalServerCalls.GLDSYSDistrict In EntryPoint._GLDSYSDistrictsDictionary.Values
                ' District numbers are compared as integers, so "01" and "1" match; only districts
                ' with a four-character fiscal year are used.
                If IsNumeric(d.DistNo) AndAlso d.FY IsNot Nothing AndAlso d.FY.Length = 4 AndAlso CInt(d.DistNo) = CInt(TELTANORClass.UserDiNo) Then
                    Dim key As String = TELTANORClass.UserDiNo & d.FY.Substring(2, 2)
                    ' If two entries give the same key, the first one is kept.
                    If Not result.ContainsKey(key) Then result.Add(key, d.Value)
                End If
            Next
            Return result
        End Get
    End Property

    Friend Property CurrPayablesRecord() As PCL010Manager.PayablesDetail
        Get
            Return _currPayablesRecord
        End Get
        Set(ByVal value As PCL010Manager.PayablesDetail)
            _currPayablesRecord = value
            ' The fiscal year is one more than the full year of the record's YrNo; e.g. if
            ' GetFullYear returns 2023, _CurrFY4 is "2024" and _CurrFY2 is "24".
            _CurrFY4 = (CInt(GetFullYear(_currPayablesRecord.Value.YrNo)) + 1).ToString
            _CurrFY2 = _CurrFY4.Substring(2, 2)
            Dim ObjDistrictKey As String
            ObjDistrictKey = TELTANORClass.UserDiNo & _CurrFY2
            ' If there is no district for this user and year, MyDistrict falls back to objDistrict
            ' and a message is shown. The record and fiscal year stay set.
            If Not dctDistrict.ContainsKey(ObjDistrictKey) Then
                MyDistrict = objDistrict
                MsgBox("This district/year : " & TELTANORClass.UserDiNo.PadLeft(2, "0"c) & "/" & _CurrFY2.PadLeft(2, "0"c) & " does not exist in District Master " _
                    , MsgBoxStyle.Critical, "Set CurrPayablesRecord")
                Exit Property
            End If

            MyDistrict = dctDistrict(ObjDistrictKey)

        End Set
    End Property

    Public Property CurrTransactionLineIdx() As Integer
        Get
            Return _currTransactionLineIdx
        End Get
        Set(ByVal value As Integer)
            _currTransactionLineIdx = value
        End Set
    End Property
    Public Property PurchaseOrderRecord() As PurchaseOrderInfo
        Get
            ' Created on first read, so this getter never returns Nothing.
            If _CurrPurchaseOrderRecord Is Nothing Then
                _CurrPurchaseOrderRecord = New PurchaseOrderInfo
            End If
            Return _CurrPurchaseOrderRecord
        End Get
        Set(ByVal value As PurchaseOrderInfo)
            _CurrPurchaseOrderRecord = value
        End Set
    End Property
    Public Property BatchNumber() As String
        Get
            Return _BatchNumber
        End Get
        Set(ByVal Value As String)
            _BatchNumber = Value
            ' Also records the starting batch in _InititalBatchNo; the RowEnter handlers write
            ' _BatchNumber directly, which leaves that starting value alone.
            _InititalBatchNo = Value
        End Set
    End Property

    Public Property FormCaption() As String
        Get
            Return _FormCaption
        End Get
        Set(ByVal Value As String)
            _FormCaption = Value
        End Set
    End Property

    Public Property ReadyToProcessData() As Boolean
        Get
            ' Reading this property can show a dialog. With unsaved changes, "Stay Here" (Yes)
            ' gives False and any other answer gives True without a security check; with no
            ' changes, the result is whatever SetUserSecurity returns.
            If _IsDirty Then
                If MessageBox.Show("This data has been changed." & vbCrLf & "Do you wish to stay here so you can save your changes?", "Move/Hold" _
                                   , MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, "OK", _
                                   "Stay Here", "Continue", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0) = DialogResult.Yes Then
                    _ReadyToProcessData = False
                Else
                    _ReadyToProcessData = True
                End If
            ElseIf SetUserSecurity() Then
                _ReadyToProcessData = True
            Else
                _ReadyToProcessData = False
            End If

            Return _ReadyToProcessData
        End Get
        Set(ByVal Value As Boolean)
            ' The value is stored first, and setting False does nothing else. Setting True with
            ' unsaved changes asks the user: "Stay Here" turns the flag back to False, while
            ' Continue reloads the data without ResetValues or a security check. Without changes,
            ' the reload follows ResetValues only if SetUserSecurity passes, and otherwise the
            ' flag becomes False.
            _ReadyToProcessData = Value

            If Value Then
                If _IsDirty Then
                    If MessageBox.Show("This data has been changed." & vbCrLf & "Do you wish to stay here so you can save your changes?", "Move/Hold" _
                                       , MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, "OK", _
                                       "Stay Here", "Continue", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0) = DialogResult.Yes Then
                        _ReadyToProcessData = False
                    Else
                        ' _LoadingValues is True only for the length of the reload.
                        _LoadingValues = True
                        RefreshData(False, True)
                        _LoadingValues = False
                    End If
                ElseIf SetUserSecurity() Then
                    ResetValues()
                    _LoadingValues = True
                    RefreshData(False, True)
                    _LoadingValues = False
                Else
                    _ReadyToProcessData = False
                End If
            End If

        End Set
    End Property

    Public Property AuditInfo() As String
        Get
            ' There is no backing field; the audit text is read from and written to the label
            ' itself.
            Return lblAuditInfo.Text
        End Get
        Set(ByVal Value As String)
            lblAuditInfo.Text = Value
        End Set
    End Property
    Public Property TnxType() As String
        Get
            Return _TnxType
        End Get
        Set(ByVal Value As String)
            ' "PO" shows the requisition number fields and the PO grid, and "CL" shows the claim
            ' grid; any other value leaves both grids as they were. For every type except "CL",
            ' the fiscal year comes from the user's year and the district is objDistrict; for
            ' claims both are set later by CurrPayablesRecord.
            _TnxType = Value
            qtbTXReqNo.Visible = (_TnxType = "PO")
            qlTXReqNo.Visible = (_TnxType = "PO")
            If _TnxType = "CL" Then
                qgCLPaymentDetail.Visible = True
                qgPOPaymentDetail.Visible = False
            ElseIf _TnxType = "PO" Then
                qgPOPaymentDetail.Visible = True
                qgCLPaymentDetail.Visible = False
            End If

            If _TnxType <> "CL" Then
                _CurrFY2 = TELTANORClass.UserYear
                _CurrFY4 = GetFullYear(_CurrFY2)
                MyDistrict = objDistrict
            End If
        End Set
    End Property
    Friend WriteOnly Property WarrantNumbers() As Collection
        ' qcbWarrantNo
        Set(ByVal WarrantNumbers As Collection)

            qcbWarrantNo.Items.Clear()
            qlWarrantNo.Text = qcbWarrantNo.Text

            ' A VB Collection is 1-based, hence the loop from 1 to Count. Duplicates are skipped,
            ' and an error on one item is logged while the loop goes on with the next.
            For idx As Integer = 1 To WarrantNumbers.Count
                Try
                    If Not qcbWarrantNo.Items.Contains(WarrantNumbers(idx)) Then
                        qcbWarrantNo.Items.Add(WarrantNumbers(idx))
                    Else
                        Console.WriteLine("duplicate Warrant No.")
                    End If
                Catch ex As Exception
                    Console.WriteLine("WarrantNumbers Error: ItemCount=" &
                                      qcbWarrantNo.Items.Count.ToString & vbCrLf &
                                      vbTab & ex.Message)
                End Try
            Next
            ' The first warrant is selected when there is any, and the label mirrors the combo's
            ' text.
            If qcbWarrantNo.Items.Count <> 0 Then qcbWarrantNo.SelectedIndex = 0
            qlWarrantNo.Text = qcbWarrantNo.Text

        End Set

    End Property

    Public WriteOnly Property DiscountText() As String
        Set(ByVal DiscText As String)
            qtbDiscount.Text = DiscText
        End Set

    End Property
    Public Function GetFormattedAccountNumber(ByVal Acctclass As String) As String

        ' Formatting is done by the account control for the given account class string.
        Return qacAccount.FormatAcct(Acctclass)

    End Function

    ''' <summary>
    ''' Claims use MyDistrict, which CurrPayablesRecord set, and skip the setup when its account
    ''' length is 0; other types always use objDistrict. A district preset, when present, replaces
    ''' the blank account string. The formatted result is written to the account column of the given
    ''' qgPV row, and the lookup column is made visible.
    ''' </summary>
    Private Sub SetAccountQ(ByVal row As Integer)
        Dim len As Integer
        Dim accountStr As String = ""

        If TnxType = "CL" Then
            len = MyDistrict.AcctclassLen
            If len > 0 Then
                accountStr = New String(" "c, len)
                SetUpAccountClass(qacAccount, MyDistrict, True)
                If qacAccount.CurrGLDSYSDistrict.AcctPreset IsNot Nothing Then
                    accountStr = qacAccount.CurrGLDSYSDistrict.AcctPreset
                End If
            End If
        Else
            len = objDistrict.AcctclassLen
            accountStr = New String(" "c, len)
            SetUpAccountClass(qacAccount, objDistrict, True)
            If qacAccount.CurrGLDSYSDistrict.AcctPreset IsNot Nothing Then
                accountStr = qacAccount.CurrGLDSYSDistrict.AcctPreset
            End If
        End If
        qgPV.Columns("colAcctLookup").Visible = True
        qgPV.SetCellValue(qgPV.Columns("colAcctNumber").Index, row, qacAccount.FormatAcct(accountStr))
    End Sub

End Class
