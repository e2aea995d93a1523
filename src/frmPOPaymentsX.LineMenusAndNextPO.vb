' Backs the purchase-order payments form's context menu, its per-line delete and change checks,
' the "next PO" toolbar boxes that load another purchase order, the quick-view commands and
' creation of the payments dataset. Context-menu items mostly forward to toolbar buttons through
' PerformClick, so each action's logic lives in one handler. CanDeleteRow and CanChangeRow run the
' same chain of checks and stop at the first failure, handing its message back through reasonOut.
' NextPOGet_Click moves to a line of the PO already loaded, or else forces read mode, loads the
' requested PO and updates the open change screen.
#Region " Imports "

Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.Security
Imports TELTANORSystem.Databases
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.POParentLookup
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations

#End Region

Partial Public Class frmPOPaymentsX
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region " Change menu code "
    ''' <summary>
    ''' Opens the current detail line for change by replaying a double-click on column 0. It does
    ''' nothing in add mode or when no row is selected.
    ''' </summary>
    Private Sub mnuChangeLine_Click(sender As Object, e As EventArgs) Handles mnuChangeLine.Click
        Dim iRow As DataGridViewRow = qgPOPaymentDetail.CurrentRow

        If iRow Is Nothing Then Return
        If (iRow.Index = -1) Then Return
        ' The last two grid rows are not editable lines: with RowCount 5, indexes 0 to 2 pass and
        ' rows 3 and 4 return.
        If (iRow.Index > qgPOPaymentDetail.RowCount - 3) Then Return
        If Mode = DATA_FORM_MODE.ADD_MODE Then Return

        ' From read mode the form first switches to change mode, but only if the change command is
        ' enabled. _DontReload is True only while Mode is assigned.
        If Mode = DATA_FORM_MODE.READ_MODE Then
            If Not ChangeMenuItem.Enabled Then Return
            _DontReload = True
            Mode = DATA_FORM_MODE.CHANGE_MODE
            _DontReload = False
        End If
        qgPOPaymentDetail_CellDoubleClick(qgPOPaymentDetail, New DataGridViewCellEventArgs(0, iRow.Index))
    End Sub

    ''' <summary>
    ''' The menu items below run the toolbar buttons' own Click handlers, so menu and toolbar behave
    ''' alike.
    ''' </summary>
    Private Sub mnuAddLine_Click(sender As Object, e As EventArgs) Handles mnuAddLine.Click
        tsbAdd.PerformClick()
    End Sub

    Private Sub mnuInspect_Click(sender As Object, e As EventArgs) Handles mnuInspect.Click
        tsbInspect.PerformClick()
    End Sub

    Private Sub mnuDeleteLine_Click(sender As Object, e As EventArgs) Handles mnuDeleteLine.Click
        tsbDelete.PerformClick()
    End Sub

    Private Sub mnuGridOutput_Click(sender As Object, e As EventArgs) Handles mnuGridOutput.Click
        tsbGridOutput.PerformClick()
    End Sub

    ''' <summary>
    ''' Decides whether a payment line may be deleted. The first failing check puts its message in
    ''' reasonOut and returns False. reasonOut is optional, so callers that only need the yes/no
    ''' answer can leave it out.
    ''' </summary>
    Private Function CanDeleteRow(POPR As POManager.POPaymentRecord, rowIndex As Integer, Optional ByRef reasonOut As String = "") As Boolean
        Dim isLastRow As Boolean
        If POPR Is Nothing Then
            reasonOut = "Payment line not selected"
            Return False
        End If
        ' Only POs of the session's current fiscal year may be edited.
        If _currFY <> TELTANORClass.UserYear Then
            reasonOut = "Cannot change a PO from other than fiscal year " & GetFullYear(TELTANORClass.UserYear)
            Return False
        End If
        ' A line with a non-zero paid date, or one on hold, is final.
        If Not isZeroDate(POPR.Value.DatePaid) Then
            reasonOut = "Can't delete a paid transaction"
            Return False
        End If
        If POPR.Value.Hold = "Y" Then
            reasonOut = "Can't delete a held transaction"
            Return False
        End If
        Dim iPayOut As Integer
        ' The line's position comes from the grid's colPaymentIndex cell, not from the row index.
        ' It is the last payment when it equals the final index of POPayments: with 4 payments,
        ' index 3.
        If qgPOPaymentDetail.Rows(rowIndex).Cells("colPaymentIndex").Value IsNot DBNull.Value AndAlso
           Integer.TryParse(Format(qgPOPaymentDetail.Rows(rowIndex).Cells("colPaymentIndex").Value, ""), iPayOut) Then
            If CurrPOPaymentRecords.POPayments.Length - 1 = iPayOut Then
                isLastRow = True
            End If
        Else
            reasonOut = "No payment line is selected"
            Return False
        End If
        ' Lines whose status is one of C, F, O, X or Y may only be deleted when they are the last
        ' payment. The message adds the status description from the payment security settings.
        If Not isLastRow AndAlso "CFOXY".Contains(POPR.Value.Status) Then
            Dim payStatus As String = POPR.Value.Status
            Dim statusDescription As String = UserSecurityManager.USERSEC_POPYMT.GetActionDescription(payStatus, True)
            Dim tempStatus As String = payStatus & " - " & statusDescription
            reasonOut = "Can't delete a payment of type '" & tempStatus & "' unless it's the last payment line"
            Return False
        End If
        ' Any line that DoesStatusCFXFollowCurrentRow reports as coming before a C, X or F payment
        ' is also blocked.
        If DoesStatusCFXFollowCurrentRow(iPayOut) Then
            reasonOut = "Can't delete a payment prior to a Payment type C, X, or F"
            Return False
        End If
        ' 
        ' is batch in high range
        '
        If POPR.Value.Batch > 8999 AndAlso _
           (Not _BCUPDTUserSec.super_user_flag = "Y" OrElse _
            Not UserSecurityManager.USERSEC_POPYMT.CanUse9xxx) Then
            reasonOut = "Can't delete from a batch over 8999"
            Return False
        End If
        ' 
        ' batch not in high range: is batch open ?
        ' does user have access to batch ?
        '
        If Not "LRXYZ".Contains(POPR.Value.Status) AndAlso (CurrBatchEnvironment.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.SpecialMaster) Then
            Dim batchRecord As GlobalServerCalls.BatchRecord = GlobalServerCalls.GetBatchRecord(
                EntryPoint._MySocketProxy,
                New GlobalServerCalls.GetBatchRecordParms(TELTANORClass.UserDiNo, TELTANORClass.UserYear, POPR.Value.Batch.ToString))
            ' In a Standard environment the batch must be OPEN. In a StandardRevolving environment
            ' a batch is refused only when it is neither revolving nor open. Other environments
            ' are not checked further.
            If CurrBatchEnvironment.BatchType = GlobalServerCalls.BatchEnvironment.BatchTypes.Standard AndAlso _
               batchRecord.Status <> GlobalServerCalls.BatchRecord.BatchStatus.OPEN Then
                reasonOut = "Can't delete from a batch that is not open"
                Return False
            ElseIf CurrBatchEnvironment.BatchType = GlobalServerCalls.BatchEnvironment.BatchTypes.StandardRevolving AndAlso _
                batchRecord.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.StandardRevolving AndAlso _
                batchRecord.Status <> GlobalServerCalls.BatchRecord.BatchStatus.OPEN Then
                reasonOut = "Can't delete from a batch that is not open or revolving"
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Applies the same checks as CanDeleteRow, with "change" wording, but without the check on C,
    ''' X or F payments that follow the line. Here the colPaymentIndex cell goes straight to
    ''' TryParse, so text that does not parse gives the "no payment line" message.
    ''' </summary>
    Private Function CanChangeRow(POPR As POManager.POPaymentRecord, rowIndex As Integer, Optional ByRef reasonOut As String = "") As Boolean
        Dim isLastRow As Boolean
        If POPR Is Nothing Then
            reasonOut = "Payment line not selected"
            Return False
        End If
        If _currFY <> TELTANORClass.UserYear Then
            reasonOut = "Cannot change a PO from other than fiscal year " & GetFullYear(TELTANORClass.UserYear)
            Return False
        End If
        If Not isZeroDate(POPR.Value.DatePaid) Then
            reasonOut = "Can't change a paid transaction"
            Return False
        End If
        If POPR.Value.Hold = "Y" Then
            reasonOut = "Can't change a held transaction"
            Return False
        End If
        Dim iPayOut As Integer
        If Integer.TryParse(Format(qgPOPaymentDetail.Rows(rowIndex).Cells("colPaymentIndex").Value, ""), iPayOut) Then
            If CurrPOPaymentRecords.POPayments.Length - 1 = iPayOut Then
                isLastRow = True
            End If
        Else
            reasonOut = "No payment line is selected"
            Return False
        End If
        If Not isLastRow AndAlso "CFOXY".Contains(POPR.Value.Status) Then
            Dim payStatus As String = POPR.Value.Status
            Dim statusDescription As String = UserSecurityManager.USERSEC_POPYMT.GetActionDescription(payStatus, True)
            Dim tempStatus As String = payStatus & " - " & statusDescription
            reasonOut = "Can't change a payment of type '" & tempStatus & "' line unless it's the last payment line"
            Return False
        End If
        ' 
        ' is batch in high range
        '
        If POPR.Value.Batch > 8999 AndAlso _
           (Not _BCUPDTUserSec.super_user_flag = "Y" OrElse _
            Not UserSecurityManager.USERSEC_POPYMT.CanUse9xxx) Then
            reasonOut = "Can't change a batch over 8999"
            Return False
        End If
        ' 
        ' batch not in high range: is batch open ?
        ' does user have access to batch ?
        '
        If Not "LRXYZ".Contains(POPR.Value.Status) AndAlso (CurrBatchEnvironment.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.SpecialMaster) Then
            Dim batchRecord As GlobalServerCalls.BatchRecord = GlobalServerCalls.GetBatchRecord(
                EntryPoint._MySocketProxy,
                New GlobalServerCalls.GetBatchRecordParms(TELTANORClass.UserDiNo, TELTANORClass.UserYear, POPR.Value.Batch.ToString))
            If CurrBatchEnvironment.BatchType = GlobalServerCalls.BatchEnvironment.BatchTypes.Standard AndAlso _
               batchRecord.Status <> GlobalServerCalls.BatchRecord.BatchStatus.OPEN Then
                reasonOut = "Can't change a batch that is not open"
                Return False
            ElseIf CurrBatchEnvironment.BatchType = GlobalServerCalls.BatchEnvironment.BatchTypes.StandardRevolving AndAlso _
                batchRecord.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.StandardRevolving AndAlso _
                batchRecord.Status <> GlobalServerCalls.BatchRecord.BatchStatus.OPEN Then
                reasonOut = "Can't change a batch that is not open or revolving"
                Return False
            End If
        End If
        Return True
    End Function

#End Region

#Region " Form Received Events "

    ''' <summary>
    ''' Stores the splitter distance as it stood when the drag began.
    ''' </summary>
    Private Sub POPayments_SplitterMoving(sender As Object, e As SplitterCancelEventArgs) Handles POPayments.SplitterMoving
        _currSplitterDistance1 = POPayments.SplitterDistance
    End Sub

    Private Sub POPayments_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles POPayments.SplitterMoved
    End Sub

    ''' <summary>
    ''' Disables itself on the first tick, so each start of the timer re-enables the save buttons
    ''' exactly once.
    ''' </summary>
    Private Sub tmrReenableSave_Tick(sender As Object, e As EventArgs) Handles tmrReenableSave.Tick
        tmrReenableSave.Enabled = False
        EnableDisableSaveButtons(True)
    End Sub

#End Region

#Region " Quick View current "

    ''' <summary>
    ''' One handler serves the context menu, the main menu and the toolbar. It builds the quick view
    ''' from the properties below and then clears the status text.
    ''' </summary>
    Private Sub POQuickViewCurrent_Click(sender As Object, e As EventArgs) _
    Handles cmnuPOQuickViewCurrent.Click, tsmPOQuickViewCurrent.Click, tsbPOQuickViewCurrent.Click
        Dim msg As String = ""
        CreatePOQuickView(inpMain, PONumber, POSelectedDist, POSelectedFY, REQNumber, msg)
        DisplayStatus("")
    End Sub
    ''' <summary>
    ''' These properties read the form's text boxes at call time, so they reflect whatever is
    ''' currently displayed. The district is taken from the session instead.
    ''' </summary>
    Public ReadOnly Property PONumber As String
        Get
            Return qtbPONumber.Text
        End Get
    End Property

    Public ReadOnly Property REQNumber As String
        Get
            Return qtbReqNumber.Text
        End Get
    End Property

    Public ReadOnly Property POSelectedDist As String
        Get
            Return TELTANORClass.UserDiNo
        End Get
    End Property

    Public ReadOnly Property POSelectedFY As String
        Get
            Return qtbFY.Text
        End Get
    End Property

#End Region

#Region " Next PO methods "

    ''' <summary>
    ''' Loads the PO typed in the next-PO box and, if one is given, moves to the account line typed
    ''' in the line box. Non-numeric PO text is ignored.
    ''' </summary>
    Private Sub NextPOGet_Click(sender As Object, e As EventArgs) Handles tsbNextPOGet.Click, tsmNextPOGet.Click
        Dim iPONumber As String = tstNextPO.Text
        Dim iPOLine As String = tstNextPOLine.Text
        ' Stays -1 when the line box is not numeric. The code below treats that as "no line
        ' requested".
        Dim ialNumber As Integer = -1

        If iPONumber Is Nothing Then Return
        If Not IsNumeric(iPONumber) Then Return

        '
        ' edit and modify at least the PO number
        '
        iPONumber = CoreRoutines.GetFixedLengthString(CInt(iPONumber), 6, "0"c, False)
        ' The normalised 6-character PO number is written back and selected so the user can
        ' overwrite it.
        tstNextPO.Text = iPONumber
        tstNextPO.SelectAll()
        If IsNumeric(iPOLine) Then
            Integer.TryParse(iPOLine, ialNumber)
            iPOLine = CoreRoutines.GetFixedLengthString(iPOLine, 2, "0"c, False)
            tstNextPOLine.Text = iPOLine
            tstNextPOLine.SelectAll()
        End If

        Try
            ' Fast path: if the requested PO and year are already loaded, only the grid selection
            ' moves. Any exception here is swallowed and control falls through to a full reload.
            If CurrPurchaseOrderRecord IsNot Nothing Then
                If CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo IsNot Nothing Then
                    If iPONumber = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo Then
                        If CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxYear = TELTANORClass.UserYear Then
                            Dim accIndex1 As Integer = GetAccountRowIndex(ialNumber)
                            ' When the line lookup does not give a non-negative row, the fast path
                            ' is abandoned and the PO is reloaded below.
                            If (accIndex1 >= 0) Then
                                ' CurrentCell is cleared before it is reassigned to the found row.
                                qgPOPayments.CurrentCell = Nothing
                                qgPOPayments.CurrentCell = qgPOPayments.Rows(accIndex1).Cells(0)
                                If IsNumeric(iPOLine) Then
                                    Dim iLine As Integer
                                    Integer.TryParse(iPOLine, iLine)
                                    Dim accIndex As Integer = GetAccountRowIndex(iLine)
                                    ' A missing line is reported on this form and, if it is open,
                                    ' on the change screen. Errors from the change screen are
                                    ' ignored.
                                    If accIndex = -1 Then 'The line was not found
                                        DisplayStatus("Account line " & iPOLine & " not found")
                                        '
                                        ' feed the change screen, if it's open
                                        '
                                        If _ChangeFormShowing Then
                                            Try
                                                _frmChangePOPaymentsX.DisplayStatus("Account line " & iPOLine & " not found")
                                            Catch ex As Exception
                                            End Try
                                        End If
                                        Return
                                    End If
                                    ' After the line is activated, the dirty flag is cleared and
                                    ' the payments are renumbered. In add mode the maintenance
                                    ' screen is reopened for the new line.
                                    ActivateAccountRow(accIndex, True)
                                    ClearDirtyFlag()
                                    NumberPayments()
                                    If Mode = DATA_FORM_MODE.ADD_MODE Then
                                        ShowPOPaymentMaintenanceScreen(True, True)
                                    End If
                                End If
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
        Try
            ' A full load only happens in read mode. If assigning Mode did not leave _mode at read
            ' mode, the method exits without loading.
            If _mode <> DATA_FORM_MODE.READ_MODE Then
                _DontReload = True
                Mode = DATA_FORM_MODE.READ_MODE
            End If
            If _mode <> DATA_FORM_MODE.READ_MODE Then Exit Sub
            Dim iDI As String = TELTANORClass.UserDiNo
            Dim iFY As String = TELTANORClass.UserYear
            Dim iPO As String = iPONumber
            ' The fiscal year of the loaded PO, when numeric, overrides the session year for the
            ' lookup.
            If CurrPurchaseOrderRecord IsNot Nothing Then
                If IsNumeric(CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxYear) Then
                    iFY = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxYear
                End If
            End If
            Dim retStrings1 As String() = Nothing
            ' PurchaseOrder returns Nothing on success and message strings on failure. A failed
            ' first attempt is retried with the "Y" argument.
            retStrings1 = _POData.PurchaseOrder(EntryPoint._MySocketProxy, iDI, iFY, iPO, "")
            If retStrings1 Is Nothing Then
                retStrings1 = _POData.PurchaseOrder(EntryPoint._MySocketProxy, iDI, iFY, iPO, "Y")
            End If
            If retStrings1 IsNot Nothing Then
                ' Failure messages are shown both here and on the main form's status bar.
                DisplayStatus(Join(retStrings1, " "))
                EntryPoint._mainForm.DisplayStatus(Join(retStrings1, " "), "", False, False)
            Else
                CurrPurchaseOrderRecord = _POData
                ' The requested line number is stored before DisplayData runs.
                If ialNumber >= 0 Then
                    CurrAccountLineNumber = ialNumber
                End If
                _DontReload = False
                DisplayData()
                ' Read mode is set again after DisplayData, with _DontReload held True only for
                ' that assignment.
                _DontReload = True
                Mode = DATA_FORM_MODE.READ_MODE
                _DontReload = False

                ' A load can succeed and still leave no PO number in the header. That case is
                ' reported as not found.
                If CurrPurchaseOrderRecord Is Nothing OrElse
           CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo Is Nothing Then
                    If IsNumeric(iPONumber) Then DisplayStatus("Purchase Order " & iPONumber & " not found")
                    Exit Sub
                End If
                '
                ' PO and possibly an account line exist (as chosen on the lookup)
                '
                If ialNumber > 0 Then
                    Dim accountIndex As Integer = GetAccountRowIndex(ialNumber)
                    ' The line is activated and the detail grid focused only for an index above 0.
                    ' Any non-negative index still triggers the Add button when it is enabled,
                    ' which ends the method.
                    If accountIndex > 0 Then
                        ActivateAccountLine(accountIndex, True)
                        With qgPOPaymentDetail
                            If .Rows.Count > 0 Then
                                .Focus()
                            End If
                        End With
                    End If

                    If accountIndex >= 0 Then
                        If tsbAdd.Enabled Then
                            tsbAdd.PerformClick()
                            Exit Sub
                        End If
                    Else
                        DisplayStatus("Line " & ialNumber.ToString & " not found")
                    End If
                End If
                '
                ' feed the change screen, if it's open
                '
                If _ChangeFormShowing Then
                    _frmChangePOPaymentsX.Mode = _mode
                    If qgPOPaymentDetail.CurrentRow IsNot Nothing Then
                        Dim rowIndex As Integer = qgPOPaymentDetail.CurrentRow.Index
                        HandleDetailGridCellDoubleClick(sender, rowIndex, False)
                    End If
                    ShowPOPaymentMaintenanceScreen(True, True)
                End If
            End If
        Catch

        End Try
    End Sub

    Private Sub tslNextPO_Click(sender As Object, e As EventArgs) Handles tslNextPO.Click
        tstNextPO.Focus()
    End Sub

    ''' <summary>
    ''' Together with the Leave handlers, entering a box clears a non-numeric placeholder such as
    ''' "&lt;Enter PO#&gt;". A numeric value is selected instead.
    ''' </summary>
    Private Sub tstNextPO_Enter(sender As Object, e As EventArgs) Handles tstNextPO.Enter
        With tstNextPO
            If Not IsNumeric(.Text) Then
                .Text = ""
            Else
                .SelectAll()
            End If
        End With
    End Sub

    Private Sub tstNextPOLine_Enter(sender As Object, e As EventArgs) Handles tstNextPOLine.Enter
        With tstNextPOLine
            If Not IsNumeric(.Text) Then
                .Text = ""
            Else
                .SelectAll()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Only digits, Tab, Enter and Backspace are accepted. The allowed control keys go on to the
    ''' line box's handler, so Enter in the PO box also starts a load.
    ''' </summary>
    Private Sub tstNextPO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tstNextPO.KeyPress
        If Not Char.IsNumber(e.KeyChar) Then
            If Not (e.KeyChar = ChrW(Keys.Tab) OrElse e.KeyChar = ChrW(Keys.Enter) OrElse e.KeyChar = ChrW(Keys.Back)) Then
                e.Handled = True
            Else
                tstNextPOLine_KeyPress(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lets other code send a key to the line box's handler. Sending Enter starts a load when the
    ''' PO box is numeric.
    ''' </summary>
    Public Sub TriggertstNextPOLine_KeyPress(sender As Object, e As KeyPressEventArgs)
        tstNextPOLine_KeyPress(sender, e)
    End Sub

    Private Sub tstNextPOLine_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tstNextPOLine.KeyPress
        If Not Char.IsNumber(e.KeyChar) Then
            If Not (e.KeyChar = ChrW(Keys.Tab) OrElse e.KeyChar = ChrW(Keys.Enter) OrElse e.KeyChar = ChrW(Keys.Back)) Then
                e.Handled = True
            Else
                ' Enter is swallowed and clicks the Get button, but only when the PO box holds a
                ' number. The line box may be empty.
                If e.KeyChar = ChrW(Keys.Enter) Then
                    e.Handled = True
                    If IsNumeric(tstNextPO.Text) Then
                        'we know that the required entry 'tstNextPO' is numeric'
                        tsbNextPOGet.PerformClick()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Restores the placeholder on leaving with non-numeric text. Through TextChanged, this also
    ''' disables the next-PO buttons.
    ''' </summary>
    Private Sub tstNextPO_Leave(sender As Object, e As EventArgs) Handles tstNextPO.Leave
        With tstNextPO
            If Not IsNumeric(.Text) Then
                .Text = "<Enter PO#>"
            End If
        End With
    End Sub

    Private Sub tstNextPOLine_Leave(sender As Object, e As EventArgs) Handles tstNextPOLine.Leave
        With tstNextPOLine
            If Not IsNumeric(.Text) Then
                .Text = "<Line>"
            End If
        End With
    End Sub

    Private Sub tstNextPO_TextChanged(sender As Object, e As EventArgs) Handles tstNextPO.TextChanged
        EnableNextPOButtons()
    End Sub

    ''' <summary>
    ''' Quick view of the typed PO for the session's district and year, with no requisition number.
    ''' </summary>
    Private Sub NextPOQuickView_Click(sender As Object, e As EventArgs) Handles tsbNextPOQuickView.Click, tsmNextPOQuickView.Click
        Dim msg As String = ""
        CreatePOQuickView(inpMain, tstNextPO.Text, TELTANORClass.UserDiNo, TELTANORClass.UserYear, "", msg)
        DisplayStatus("")
    End Sub

    ''' <summary>
    ''' Runs on every text change of the PO box. Numeric text enables both Get and Quick View and
    ''' puts the trimmed, 6-character PO number in their captions. Tooltips repeat the caption plus
    ''' the shortcut text.
    ''' </summary>
    Private Sub EnableNextPOButtons()
        Dim iPO As String
        Dim enabledState As Boolean = IsNumeric(tstNextPO.Text)
        iPO = CoreRoutines.GetFixedLengthString(tstNextPO.Text.Trim(), 6, "0"c, False)
        tsbNextPOGet.Enabled = enabledState
        tsmNextPOGet.Enabled = enabledState
        tsbNextPOQuickView.Enabled = enabledState
        tsmNextPOQuickView.Enabled = enabledState
        If enabledState Then
            tsmNextPOGet.Text = "Get Next PO #" & iPO
            tsbNextPOGet.ToolTipText = tsmNextPOGet.Text & " [" & tsmNextPOGet.ShortcutKeyDisplayString & "]"
            tsmNextPOQuickView.Text = "Quick View Next PO #" & iPO
            tsbNextPOQuickView.ToolTipText = tsmNextPOQuickView.Text & " [" & tsmNextPOQuickView.ShortcutKeyDisplayString & "]"
        Else
            tsmNextPOGet.Text = "Get Next PO"
            tsbNextPOGet.ToolTipText = tsmNextPOGet.Text & " [" & tsmNextPOGet.ShortcutKeyDisplayString & "]"
            tsmNextPOQuickView.Text = "Quick View Next PO"
            tsbNextPOQuickView.ToolTipText = tsmNextPOQuickView.Text & " [" & tsmNextPOQuickView.ShortcutKeyDisplayString & "]"
        End If
    End Sub

#End Region

    Private Sub tsbExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbExit.Click
        Close()
    End Sub

    ''' <summary>
    ''' Selects the row at RowCount - 3: row 2 when the grid has 5 rows. The final row is made
    ''' current first, then the selection moves up. Grids with fewer than 3 rows are left alone, and
    ''' errors are ignored.
    ''' </summary>
    Private Sub SelectLastPaymentRow()
        With qgPOPaymentDetail
            Try
                If .RowCount >= 3 Then
                    .CurrentCell = Nothing
                    .CurrentCell = .Rows(.RowCount - 1).Cells(0)
                    .CurrentCell = .Rows(.RowCount - 3).Cells(0)
                    ' The selected row is scrolled to the top of the view and marked as selected.
                    .TopDisplayRow(.CurrentRow.Index)
                    .CurrentRow.Selected = True
                End If
            Catch ex As Exception
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Creates the payments dataset once. It returns straight away when a dataset with exactly one
    ''' table that has columns already exists. Otherwise it builds one table of 27 string columns.
    ''' The result is always "", and errors are swallowed.
    ''' </summary>
    Private Function MakeDataSet() As String
        Try
            If Not _dsPOPayments Is Nothing AndAlso _dsPOPayments.Tables.Count = 1 AndAlso _dsPOPayments.Tables(0).Columns.Count > 0 Then Return ""
            Dim dtPOPmts As New DataTable("dtPOPayments")
            'Create dataset'
            _dsPOPayments = New DataSet("dsPOPayments")
            'create datacolumns'
            Dim dc As System.Data.DataColumn
            'columns'
            dc = New DataColumn("colPayStatus", Type.GetType("System.String"))
            dtPOPmts.Columns.Add(dc)
            dc = New DataColumn("colPayDate", Type.GetType("System.String"))
            dtPOPmts.Columns.Add(dc)
            dc = New DataColumn("colPayInvoiceDesc", Type.GetType("System.String"))
            dtPOPmts.Columns.Add(dc)
            dc = New DataColumn("colPayPayment", Type.GetType("System.String"))
            dtPOPmts.Columns.Add(dc)
            dc = New DataColumn("colPayLiquidate", Type.GetType("System.String"))
            dtPOPmts.Columns.Add(dc)
            dc = New DataColumn("colDiscountFlag", Type.GetType("System.String"))
            dtPOPmts.Columns.Add(dc)
            dc = New DataColumn("colDiscountPCT", Type.GetType("System.String"))
            dtPOPmts.Columns.Add(dc)
            dc = New DataColumn("colNetAmount", Type.GetType("System.String"))
            dtPOPmts.Columns.Add(dc)
            dc = New DataColumn("colPayBalance", Type.GetType("System.String"))
            dtPOPmts.Columns.Add(dc)
            dc = New DataColumn("colPayUT", Type.GetType("System.String"))
            dtPOPmts.Columns.Add(dc)
            dc = New DataColumn("colUtrate", Type.GetType("System.String"))
            dtPOPmts.Columns.Add(dc)
            dc = New DataColumn("colUAmount", Type.GetType("System.String"))
            dtPOPmts.Columns.Add(dc)
            dc = New DataColumn("colPayUTObj", Type.GetType("System.String"))
            dtPOPmts.Columns.Add(dc)
            dc = New DataColumn("colPay1099", Type.GetType("System.String"))
            dtPOPmts.Columns.Add(dc)
            dc = New DataColumn("colVenAdd", Type.GetType("System.String"))
            dtPOPmts.Columns.Add(dc)

            dc = New DataColumn("colPayDatePaid", Type.GetType("System.String"))
            dtPOPmts.Columns.Add(dc)

            dc = New DataColumn("colPayWarrant", Type.GetType("System.String"))
            dtPOPmts.Columns.Add(dc)
            dc = New DataColumn("colPayBatch", Type.GetType("System.String"))
            dtPOPmts.Columns.Add(dc)
            dc = New DataColumn("colPayHoldFlag", Type.GetType("System.String"))
            dtPOPmts.Columns.Add(dc)
            dc = New DataColumn("colWarrantStatus", Type.GetType("System.String"))
            dtPOPmts.Columns.Add(dc)
            dc = New DataColumn("colSepCheck", Type.GetType("System.String"))
            dtPOPmts.Columns.Add(dc)

            dc = New DataColumn("colPayRecStat", Type.GetType("System.String"))
            dtPOPmts.Columns.Add(dc)
            dc = New DataColumn("colPayAuditID", Type.GetType("System.String"))
            dtPOPmts.Columns.Add(dc)
            dc = New DataColumn("colPayAuditDate", Type.GetType("System.String"))
            dtPOPmts.Columns.Add(dc)
            dc = New DataColumn("colPayAuditTime", Type.GetType("System.String"))
            dtPOPmts.Columns.Add(dc)
            dc = New DataColumn("colRecNum", Type.GetType("System.String"))
            dtPOPmts.Columns.Add(dc)
            ' This column shares its name with the grid cell that CanDeleteRow and CanChangeRow
            ' parse to locate a payment.
            dc = New DataColumn("colPaymentIndex", Type.GetType("System.String"))
            dtPOPmts.Columns.Add(dc)
            ' AcceptChanges leaves the new table with no pending changes before it joins the
            ' dataset.
            dtPOPmts.AcceptChanges()
            _dsPOPayments.Tables.Add(dtPOPmts)
        Catch ex As Exception
        End Try
        Return ""
    End Function

End Class
