Imports System.ComponentModel
Imports TELTANORSystem.AttachmentsManager
Imports TELTANORSystem.WCFServices.Wrappers.MarshallerObjects
Imports CybeLia.AttachmentsManager
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmCMInfo
    Inherits System.Windows.Forms.Form

    Private WithEvents _MessageForm As frmMessage

    Private Sub AddValidationError(Optional LineNo As String = "", Optional msg As String = "", Optional title As String = "", Optional bClear As Boolean = False, Optional IsHardError As Boolean = False)
        'Purpose: add validation errors to collection
        Try
            ' The collection is created lazily, so a call with only bClear, or with an empty msg,
            ' still leaves a usable collection.
            If colErrors Is Nothing Then
                colErrors = New Collection
            End If
            If bClear Then
                colErrors.Clear()
            End If
            ' An empty msg records nothing, so AddValidationError(bClear:=True) just clears the
            ' list.
            If msg = "" Then Exit Try
            Dim vError As New modGlobal.ValidationError
            vError.LineNo = LineNo
            vError.Msg = msg
            vError.Title = title
            vError.IsHardError = IsHardError
            colErrors.Add(vError)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing if any row throws, never a partial list, so callers must test for Nothing.
    ''' </summary>
    Private Function GetSortedAccounts() As SortedList(Of String, GlobalServerCalls.ACSBALCHK_CONTROL_LineItem)
        'Purpose: get sorted list of accounts from grid and store in sorted list for mass validation
        Dim accountSL As SortedList(Of String, GlobalServerCalls.ACSBALCHK_CONTROL_LineItem)
        Dim rows As Integer
        Dim acct, clipText As String
        Dim vLine As GlobalServerCalls.ACSBALCHK_CONTROL_LineItem

        rows = qgCM.RowCount
        Dim currYear As String = GetFullYear(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear)
        Dim currDistrictNo As String = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo
        If qgCM.AllowAddNew Then
            ' With AllowAddNew the last grid row is the blank new-row placeholder and must not be
            ' validated.
            rows -= 1 'do not include 'add new line' -- if user only clicked 'Add new'
        End If

        accountSL = New SortedList(Of String, GlobalServerCalls.ACSBALCHK_CONTROL_LineItem)
        Try
            For rowIdx As Integer = 0 To rows - 1
                If GetAccountRowStatus(rowIdx) = AccountRowStatus.FullAccount Then 'account must be fully qualified
                    acct = qgCM.GetCellValue(COLI_ACCTNUMBER, rowIdx).ToString()
                    ' qacAccount is used as a scratch mask parser, so its Text is overwritten for
                    ' every row read.
                    qacAccount.Text = acct
                    clipText = qacAccount.ClipText
                    'add item
                    vLine = New GlobalServerCalls.ACSBALCHK_CONTROL_LineItem()
                    ' LineNo must stay the grid row index: SetRowTag and UpdateBalances turn it
                    ' back into a row with CInt.
                    vLine.LineNo = rowIdx.ToString()
                    vLine.DistrictNo = currDistrictNo
                    vLine.YearNo = currYear

                    vLine.TransactionType = "CM"
                    vLine.AcctClass = clipText

                    If (qgCM.Rows(rowIdx).Cells(COLI_PAYMENT).Value Is Nothing) OrElse ((qgCM.Rows(rowIdx).Cells(COLI_PAYMENT).Value Is DBNull.Value)) Then
                        vLine.Amount = "0"
                    Else
                        Dim testAmount As Decimal
                        If Decimal.TryParse(qgCM.Rows(rowIdx).Cells(COLI_PAYMENT).Value.ToString(), testAmount) Then
                            ' The amount is floored to whole cents, so 12.345 gives "1234" and
                            ' -12.345 gives "-1235". Blank or unparsable amounts are sent as "0".
                            vLine.Amount = Format(Math.Floor(testAmount * 100), "0") 'convert to cents
                        Else
                            vLine.Amount = "0"
                        End If
                    End If
                    vLine.ProgramName = "CMPYMT"
                    vLine.BudgetType = _BudgetTypeFlagCM
                    ' The key is the account padded to 50 plus a 4-digit row, so duplicate
                    ' accounts on two rows stay separate and sort together. For example, account X
                    ' on row 3 gives X, then padding, then "0003".
                    accountSL.Add(clipText.PadRight(50) & Format(rowIdx, "0000"), vLine)
                End If
            Next
        Catch ex As Exception
            Return Nothing
        End Try
        Return accountSL
    End Function
    Private Function GetMassValidations(ByRef sl As SortedList(Of String, GlobalServerCalls.ACSBALCHK_CONTROL_LineItem)) As Boolean
        'Purpose: Get mass validations
        Dim IsOK As Boolean = True
        Try
            ' A new validator is built on every run, so UpdateBalances reads only the balances of
            ' the latest validation.
            _AccountsBulkValidation = New AccountsBulkValidation("CMPYMT", _IsOverrideMode)
            IsOK = _AccountsBulkValidation.GetMassValidations(sl, _BudgetTypeFlagCM)
            ' This replaces colErrors, so errors added earlier through AddValidationError are
            ' dropped.
            colErrors = _AccountsBulkValidation.Errors
        Catch ex As Exception
            IsOK = False
        End Try
        Return IsOK
    End Function

    Private Sub _AccountsBulkValidation_DisplayStatus(msg As String) Handles _AccountsBulkValidation.DisplayStatus
        DisplayStatus(msg)
    End Sub
    Private Sub _AccountsBulkValidation_OverrideRequired(ByRef IsOverrideMode As Boolean) Handles _AccountsBulkValidation.OverrideRequired
    End Sub
    Private Sub _AccountsBulkValidation_SetRowTag(LineNo As String, tagval As String) Handles _AccountsBulkValidation.SetRowTag
        Try
            ' An index that matches no row is ignored.
            qgCM.Rows(CInt(LineNo)).Tag = tagval
        Catch ex As Exception

        End Try
    End Sub

    Private Sub UpdateBalances()
        'Purpose: Update balances
        Dim balancesOW As SortedList(Of String, GlobalServerCalls.ACSBALCHK_CONTROL_LineItem)
        Dim bal As Decimal
        Dim vLine As GlobalServerCalls.ACSBALCHK_CONTROL_LineItem
        Try
            If _AccountsBulkValidation Is Nothing Then
                Exit Sub
            End If
            balancesOW = _AccountsBulkValidation.GetLineBalances()
            ' With no validation run or no returned lines, the grid keeps its old balance columns.
            If balancesOW Is Nothing OrElse balancesOW.Count = 0 Then Exit Sub
            For Each kvpItem As KeyValuePair(Of String, GlobalServerCalls.ACSBALCHK_CONTROL_LineItem) In balancesOW
                vLine = kvpItem.Value
                Decimal.TryParse(vLine.ResponseAccountBalance, bal)
                ' Balances come back in cents: 123456 is shown as "1,234.56" in column 9, with the
                ' overdrawn amount in column 8. A value that fails to parse is shown as 0.00.
                qgCM.Rows(CInt(vLine.LineNo)).Cells(COLI_REMAINBAL).Value = Format(bal / 100, "#,##0.00")
                bal = 0
                Decimal.TryParse(vLine.ResponseOverdrawnAmount, bal)
                qgCM.Rows(CInt(vLine.LineNo)).Cells(COLI_OVERDRAWNAMT).Value = Format(bal / 100, "#,##0.00")
            Next
        Catch ex As Exception

        End Try
    End Sub
    Private Enum AccountRowStatus As Integer
        NoAccount = 0
        PartialAccount
        FullAccount
    End Enum
    Private Function GetAccountRowStatus(rowidx As Integer) As AccountRowStatus
        'Purpose: Determine whether cell is a full or partial account or no account
        '     Cell                               Status           Action
        '------------------------------------------------------------------------
        '    null                         AccountRowStatus.NoAccount      skip 
        '    ""                           AccountRowStatus.NoAccount      skip
        '    00-00-0000--                 AccountRowStatus.NoAccount      skip
        '    00-00-0000-- perm-season     AccountRowStatus.FullAccount     call validator
        '    00-00-000-- perm-season      AccountRowStatus.PartialAccount  call validator after getting masked account entry
        Try
            ' On an exception the function returns the enum default, which is NoAccount, so that
            ' row is skipped.
            If (qgCM.GetCellValue(COLI_ACCTNUMBER, rowidx) Is Nothing) OrElse (qgCM.GetCellValue(COLI_ACCTNUMBER, rowidx) Is DBNull.Value) Then
                Return AccountRowStatus.NoAccount
            End If
            Dim acct = qgCM.GetCellValue(COLI_ACCTNUMBER, rowidx).ToString()
            qacAccount.Text = acct
            ' An empty ClipText means the mask held only literals, such as the bare dashes of an
            ' empty account.
            If qacAccount.ClipText = "" Then Return AccountRowStatus.NoAccount
            If qacAccount.IsPartialAccountNumber Then Return AccountRowStatus.PartialAccount
            Return AccountRowStatus.FullAccount
        Catch ex As Exception

        End Try

    End Function
    Private Function GetUnformattedAcctClass(rowIndex As Integer) As String
        Dim retval = ""
        Try
            Dim cell As TELTANORSystem.GUI.Controls.TELTANORAccountClassCell = TryCast(qgCM.Rows(rowIndex).Cells(COLI_ACCTNUMBER), TELTANORSystem.GUI.Controls.TELTANORAccountClassCell)
            ' Pseudo-mode cells always give "".
            If cell Is Nothing OrElse cell.IsPseudoMode Then Exit Try
            Dim acct = ""
            Dim clipText As String = ""
            If qgCM.GetCellValue(COLI_ACCTNUMBER, rowIndex) Is DBNull.Value Then Exit Try
            acct = Trim(qgCM.GetCellValue(COLI_ACCTNUMBER, rowIndex))
            If acct = "" Then Exit Try

            qacAccount.Text = acct
            clipText = qacAccount.ClipText 'must be partial account or full acccount
            If BlankStringValue(clipText) = True Then Exit Try
            retval = clipText

        Catch ex As Exception

        End Try
        Return retval
    End Function
    Private Delegate Sub UpdateVendorText(ByVal VendorNumber As String)

    Private Sub qgCM_Enter(sender As Object, e As System.EventArgs) Handles qgCM.Enter
        TELTANORGridEnter(sender, e)
    End Sub

    Private Sub qgCM_Leave(sender As Object, e As System.EventArgs) Handles qgCM.Leave
        TELTANORGridLeave(sender, e)
    End Sub
    Private Function IsChangeModeAllowed() As Boolean
        'INC0034400  -- disbable changes for fiscal year <> current
        'INC0034853  - Add logic to Prohibit Deleting or Changing line
        '          Verify the ddstatus >= 3 before allowing Change or Delete
        Try
            If _originalCMData IsNot Nothing Then
                Dim XBatchDueDateStatusDescription As String = ""
                ' Only memos in the user's current year may be changed. The tooltip carries the
                ' reason while the button is refused.
                If _originalCMData._PVHeaderData.PVHeader.AphdYrNo <> TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear Then
                    tsbChange.ToolTipText = "Cannot change this Credit Memo because it is not in " + GetFullYear(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear)
                    Return False
                End If
                If IsOKToDeleteOrChangeConsideringXBatchStatus(_originalCMData._PVHeaderData.PVHeader.AphdXDdStatus, XBatchDueDateStatusDescription) = False Then
                    tsbChange.ToolTipText = "Cannot change this Credit Memo because the Batch Due-Date Status is " + XBatchDueDateStatusDescription
                    Return False
                End If
                ' Restoring the default tooltip stops an earlier refusal message from lingering.
                tsbChange.ToolTipText = STR_CHANGE
            End If
        Catch ex As Exception

        End Try
        Return True
    End Function
    Private Function IsDeleteModeAllowed() As Boolean
        'INC0034400  -- disbable delete for fiscal year <> current
        'INC0034853  - Add logic to Prohibit Deleting or Changing line
        '          Verify the ddstatus >= 3 before allowing Change or Delete
        Try
            If _originalCMData IsNot Nothing Then
                Dim XBatchDueDateStatusDescription As String = ""
                ' This applies the same year and batch-status rules as IsChangeModeAllowed, with
                ' text for the delete button.
                If _originalCMData._PVHeaderData.PVHeader.AphdYrNo <> TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear Then
                    tsbDelete.ToolTipText = "Cannot delete this Credit Memo because it is not in " + GetFullYear(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear)
                    Return False
                End If
                If IsOKToDeleteOrChangeConsideringXBatchStatus(_originalCMData._PVHeaderData.PVHeader.AphdXDdStatus, XBatchDueDateStatusDescription) = False Then
                    tsbDelete.ToolTipText = "Cannot delete this Credit Memo because the Batch Due-Date Status is " + XBatchDueDateStatusDescription
                    Return False
                End If
                tsbDelete.ToolTipText = STR_DELETE
            End If
        Catch ex As Exception

        End Try
        Return True
    End Function
    Private Sub UcBatchInfoLabel1_DisplayStatus(ByVal msg As String) Handles UcBatchInfoLabel1.DisplayStatus
        DisplayStatus(msg)
    End Sub

    Private Sub SetFY()
        'INC0009351 - DEFECT - Year field on add new credit memo window should default to current open vendor payment year
        'INC0010022 - Don't let a year outside the range now-next default in CM Add New
        Try
            _currFY = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear
            ' A new memo always defaults to the user's current year, whatever memo data is loaded.
            If _mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.qDMAdd Then Exit Try
            If _CMData IsNot Nothing Then
                ' A non-numeric stored year is ignored and the user's year is kept.
                If IsNumeric(_CMData._PVHeaderData.PVHeader.AphdYear) Then
                    _currFY = _CMData._PVHeaderData.PVHeader.AphdYear
                End If
            End If
        Catch ex As Exception
        Finally
            ' The textbox is written in Finally, so it shows at least the user's year even when
            ' reading the memo fails.
            qtbFY.Text = _currFY
        End Try
    End Sub

    Private Sub SetLefts()
        Try
            'need to do this programatically -- user preferences can affect the designer layout
            Dim nextLeft As Integer

            'INC0037412- Due date is out of alignment 
            'the "correct due date" label is within the 'warning due date changed' label
            nextLeft = qcbBatchNumber.Left + qcbBatchNumber.Width
            ' Each control starts where the previous one ends. The designer positions cannot be
            ' relied on because user preferences change control widths.
            UcBatchInfoLabel1.Left = nextLeft
            nextLeft += UcBatchInfoLabel1.Width
            qlPaymentDue.Left = nextLeft
            nextLeft += qlPaymentDue.Width
            qdpPaymentDue.Left = nextLeft
            nextLeft += qdpPaymentDue.Width

        Catch ex As Exception

        End Try
    End Sub

    Private Sub tsbStopAccountLookup_Click(sender As Object, e As EventArgs) Handles tsbStopAccountLookup.Click
        'Close lookup form if opened status bar enabled
        Try
            TELTANORSystem.TELTANORNetBase.GLLookupWrapper.CloseLookup()
            If BackgroundWorker2.IsBusy Then
                If Not BackgroundWorker2.CancellationPending Then
                    ' CancelAsync throws when WorkerSupportsCancellation is False, so the flag is
                    ' set first. The request only raises CancellationPending, which the worker
                    ' must check.
                    BackgroundWorker2.WorkerSupportsCancellation = True
                    BackgroundWorker2.CancelAsync()
                End If
            End If
            tsbStopAccountLookup.Visible = False
            Me.Cursor = Cursors.Default
            qgCM.Cursor = Cursors.Default
            ' The toolbar cursor follows the form cursor. MouseLeave restores the same value.
            tsPVInfo.Cursor = Me.Cursor
            DisplayStatus("")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tsbStopAccountLookup_MouseEnter(sender As Object, e As EventArgs) Handles tsbStopAccountLookup.MouseEnter
        tsPVInfo.Cursor = Cursors.Hand
    End Sub

    Private Sub tsbStopAccountLookup_MouseLeave(sender As Object, e As EventArgs) Handles tsbStopAccountLookup.MouseLeave
        tsPVInfo.Cursor = Me.Cursor
    End Sub
    ''' <summary>
    ''' Handles the Attachments button click event
    ''' </summary>
    Private Sub tsbAttachments_Click(sender As Object, e As EventArgs) Handles tsbAttachments.Click, tsmAttachments.Click

        'Set the document reference variable
        Dim sCmtId As String = String.Empty

        Try

            'Set the CM # -- "DocRef" value
            sCmtId = Me.qtbInvoiceNo.Text


        Catch oEx As Exception

        End Try

        ' A new memo has no CM # yet, so only a status message is shown and no attachments window
        ' opens.
        If String.IsNullOrWhiteSpace(sCmtId) = True Then

            DisplayStatus("The CM # could not be resolved.")

            'INC0034835 - Attachments button in CM form will activate upon entry of Payee
            'Message Box not need for CM - CM # will be generated automatically and can view attachments through the 
            ' broken chain but right now at Add Mode you would get an error messages
            Return

        End If

        'Set the District #
        Dim sDiNo As String = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo

        'Allow different fiscal year in CM
        'Switch to the textbox int
        Dim strFY As String = qtbFY.Text

        'and a check for nothing blank spaces
        If String.IsNullOrWhiteSpace(strFY) = True Then
            ' This fallback year is used only by LaunchAttachmentTool. The API path below always
            ' passes UserYear.
            strFY = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear
        End If

        If UserSecurityManager.USERSEC_ATCHNEW.UseAPIAttachments Then
            ' Check security for FileShare access to the CMP module
            Dim _lstParams As New List(Of TELTANORSystem.ModGlobal.AttachmemtParms)
            Dim _lstFileShareAccess As New List(Of TELTANORSystem.ModGlobal.AttachmemtParms)
            Dim _attachmemtParms As New TELTANORSystem.ModGlobal.AttachmemtParms
            _attachmemtParms.DocType = "CM"
            _attachmemtParms.DocRef = sCmtId
            _lstParams.Add(_attachmemtParms)

            'if fileshare is not read only, create paramters for fileshare access
            If (AttachmentsManager.GetAttachmentAccessForModule("CM").IsReadOnly = False) Then
                ' Padding to 72 keeps Mid(...,1,6) from running short on a shorter security
                ' string. The per-file limit in ATTFSCM wins when it is not blank, otherwise
                ' ATTCHFS is used.
                Dim _maxTotal As String = TELTANORSystem.TELTANORNetBase.TELTANORClass.ProcessRequestForUSERSEC("ATTCHFS", 1, 70).PadRight(72, " "c)
                Dim _maxFile As String = TELTANORSystem.TELTANORNetBase.TELTANORClass.ProcessRequestForUSERSEC("ATTFSCM", 1, 70).PadRight(72, " "c)
                _attachmemtParms = New TELTANORSystem.ModGlobal.AttachmemtParms
                _attachmemtParms.DocType = "CM"
                _attachmemtParms.DocRef = sCmtId
                If Mid(_maxFile, 1, 6).Trim() <> "" Then
                    _attachmemtParms.DocSize = CInt(Mid(_maxFile, 1, 6).Trim())
                ElseIf Mid(_maxTotal, 1, 6).Trim() <> "" Then
                    _attachmemtParms.DocSize = CInt(Mid(_maxTotal, 1, 6).Trim())
                End If
                _lstFileShareAccess.Add(_attachmemtParms)
            End If

            ' Only the first character of this setting is read. "Y" sets the matching
            ' frmAttachments argument to True.
            Dim strAtchAll As String = TELTANORSystem.TELTANORNetBase.TELTANORClass.ProcessRequestForUSERSEC("ATCHSU", 1, 70).PadRight(72, " "c)

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' change DbName from csDisName to CurrentDistRecord.Name

            Dim _attachmentsForm As TELTANORSystem.frmAttachments = New TELTANORSystem.frmAttachments(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserName, Convert.ToInt32(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo), modGlobal.CurrentDistRecord.Name, Convert.ToInt32(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear), _lstParams, "APY", Mid(strAtchAll, 1, 1) = "Y", True, _lstFileShareAccess)

            _attachmentsForm.ShowDialog()
            _attachmentsForm.Dispose()
        Else
            LaunchAttachmentTool(AttachmentDocType.CM, sDiNo, strFY, sCmtId)
        End If

    End Sub

End Class
