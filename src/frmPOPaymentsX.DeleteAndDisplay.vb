' Deletes one payment line of the displayed purchase order, and loads that order's payments and
' attachment summary into the form. DeleteData finds the selected grid row's payment record, from
' the dataset key or from the row Tag depending on _UsePOPaymentsDataset, then runs permission and
' batch checks and asks for confirmation. It sends a one-element record set to
' POManager.DeletePORecord and then refreshes the account row, the selected payment and the
' balances. DisplayData, guarded by _displayingData and _ClosingAfterSave, reloads the requisition
' header and payments from the server, fills the grid by one of two paths, then builds the
' attachment link text. Status text goes through DisplayStatus, which logs non-blank messages and
' forwards them to _SSManager.
Imports System.Text
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.Databases
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetControlsAPI
Imports TELTANORSystem.TELTANORNetShared
Imports TELTANORSystem.TELTANORSocketProxy
Imports TELTANORSystem.TELTANORSocketProxyConstsAndEnums
Imports TELTANORSystem.TELTANORSocketProxyStructures

Partial Public Class frmPOPaymentsX
        Inherits System.Windows.Forms.Form
        Implements IDataForm

    ''' <summary>
    ''' Returns True only when the server reports a successful delete, and every early exit returns
    ''' False. _isDeleting blocks re-entrant calls while a delete is running and is cleared in
    ''' Finally, so every exit path resets it.
    ''' </summary>
    Public Function DeleteData() As Boolean Implements IDataForm.DeleteData
        If _isDeleting Then Return False
        _isDeleting = True
        Dim row As DataGridViewRow = Nothing
        ' Holds the row's original colour so each cancel, failure or exception path can undo the
        ' red highlight applied before confirmation.
        Dim origBackcolor As Color = Color.Empty
        ' Captured before the Try so the Catch block can restore the mode even if an exception
        ' occurs before it is captured again further down.
        Dim priorModeOrig = Mode
        Try
            Me.DisplayStatus("")
            ' A grid with two rows or fewer is treated as having no payment line to delete.
            If (Me.qgPOPaymentDetail.RowCount <= 2) Then
                Me.DisplayStatus("No payment line to delete")
                Return False
            End If

            row = Me.qgPOPaymentDetail.CurrentRow
            origBackcolor = row.DefaultCellStyle.BackColor
            Dim poPayment As POManager.POPaymentRecord
            ' Two ways to get the record: the dataset path looks it up by the key in colRecnum,
            ' and the traditional path reads the record object stored in the row's Tag.
            If _UsePOPaymentsDataset Then
                If (row.Cells(Paycols.colRecnum).Value Is Nothing) OrElse (row.Cells(Paycols.colRecnum).Value Is DBNull.Value) Then
                    Me.DisplayStatus("Please select a payment line to delete")
                    Return False
                End If
                Dim rowKeyFlag As String = row.Cells(Paycols.colRecnum).Value.ToString
                ' The payment index stays -1 when the cell is empty, DBNull or not an integer,
                ' e.g. "abc" gives -1 and "2" gives 2.
                Dim rowTransOrPayIdx As Integer = -1
                If (row.Cells(Paycols.colPaymentIndex).Value Is Nothing) OrElse (row.Cells(Paycols.colPaymentIndex).Value Is DBNull.Value) Then
                    rowTransOrPayIdx = -1
                ElseIf Not (Integer.TryParse(row.Cells(Paycols.colPaymentIndex).Value.ToString, rowTransOrPayIdx)) Then
                    rowTransOrPayIdx = -1
                End If
                Dim bogusIndexInPORecs As Integer
                ' The index returned through the second argument is not used here; only the
                ' looked-up record matters.
                poPayment = GetPOPR(rowKeyFlag, bogusIndexInPORecs)
                ' Set from the grid row before CanDeleteRow runs, so the current transaction line
                ' matches the row being deleted.
                CurrTransactionLineIdx = rowTransOrPayIdx
            Else
                ' TryCast yields Nothing when the Tag holds no payment record, which the check
                ' below turns into the "select a payment line" message.
                poPayment = TryCast(row.Tag, POManager.POPaymentRecord)
            End If


            If ((poPayment Is Nothing)) Then
                Me.DisplayStatus("Please select a payment line to delete")
                Return False
            End If

            Dim reasonCantDelete As String = ""

            ' CanDeleteRow fills reasonCantDelete when it refuses, and that text becomes the
            ' status message.
            If Not CanDeleteRow(poPayment, row.Index, reasonCantDelete) Then
                Me.DisplayStatus(reasonCantDelete)
                Return False
            End If

            ' get the batch information
            If CurrBatchEnvironment.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.NotBatched Then
                ' Re-reads the batch record from the server for the payment's batch number and the
                ' user's district and year, so the checks below use current batch state rather
                ' than what was loaded earlier.
                If poPayment IsNot Nothing Then poPayment.Batch = GlobalServerCalls.GetBatchRecord(EntryPoint._MySocketProxy, New GlobalServerCalls.GetBatchRecordParms(TELTANORClass.UserDiNo, TELTANORClass.UserYear, poPayment.Value.Batch.ToString))
                ' Payments with status "L" or "R" skip all batch checks below.
                If (Not poPayment.Value.Status = "L") AndAlso (Not (poPayment.Value.Status = "R")) Then
                    If ((poPayment.Batch IsNot Nothing)) Then
                        ' In a Standard batch, only an OPEN batch allows the delete; other batch
                        ' types skip this test.
                        If poPayment.Batch.BatchType = GlobalServerCalls.BatchEnvironment.BatchTypes.Standard Then
                            If Not (poPayment.Batch.Status = GlobalServerCalls.BatchRecord.BatchStatus.OPEN) Then
                                Me.DisplayStatus("Can't delete transaction line since the batch is not open")
                                Return False
                            End If
                        End If

                        ' Batch numbers of 9000 and up need both a super-user flag of "Y" and
                        ' CanUse9xxx. For example, batch 9001 with super user "Y" but CanUse9xxx
                        ' False is refused.
                        If (poPayment.Value.Batch > 8999) Then
                            If (Not (_BCUPDTUserSec.super_user_flag = "Y")) OrElse Not UserSecurityManager.USERSEC_POPYMT.CanUse9xxx Then
                                Me.DisplayStatus("Can't delete from a batch over 8999")
                                Return False
                            End If
                        End If
                        If (poPayment.Batch.Value.Kind = "X") AndAlso (poPayment.Batch.Value.XDateCtl = "Y") Then
                            Dim xddStatusTrimmedUpper As String = Trim(poPayment.Value.XDdStatus).ToUpper
                            ' For an "X" batch with XDateCtl "Y", the payment's due-date status is
                            ' trimmed and upper-cased first, so " t " becomes "T" and passes. Only
                            ' blank, "T" or "R" pass; any other value is described through
                            ' APPTCDInfo and blocks the delete.
                            If (Not (xddStatusTrimmedUpper = "") AndAlso Not (xddStatusTrimmedUpper = "T") AndAlso Not (xddStatusTrimmedUpper = "R")) Then
                                Dim xddStatusDesc As String = APPTCDInfo.DueDateStatusDesc(Trim(poPayment.Value.XDdStatus).ToUpper)
                                Me.DisplayStatus("Can't delete this payment because the 'X' batch status is " & xddStatusDesc)
                                Return False
                            End If
                        End If
                    End If
                End If
            End If

            ' Marks the row red while the confirmation dialog is open, so the user can see which
            ' line the dialog refers to.
            row.DefaultCellStyle.BackColor = Color.Red

            Dim actionCode As String = poPayment.Value.Status
            ' Builds the payment-type text, e.g. status "L" becomes "L - " followed by its
            ' description from user security.
            Dim actionCodeDescription As String = UserSecurityManager.USERSEC_POPYMT.GetActionDescription(actionCode, True)
            Dim actionInfo As String = actionCode & " - " & actionCodeDescription

            Dim payNumber As Integer
            ' Format turns the cell value into a string. If TryParse fails, payNumber stays 0, and
            ' the +1 makes it one-based: index 2 shows as "3", a blank cell shows "1".
            Integer.TryParse(Format(row.Cells("colPaymentIndex").Value, ""), payNumber)
            payNumber += 1
            Dim sPayNumber As String = payNumber.ToString
            Dim sLiq As String = "$" & modGlobal.FormatNumericString(poPayment.Value.Liq, "#,##0.00")
            Dim sAmount As String = "$" & modGlobal.FormatNumericString(poPayment.Value.Amount, "#,##0.00")

            Dim sPoNumber As String = poPayment.Value.No
            Dim sAcctLine As String = poPayment.Value.Line
            Try
                ' CInt drops leading zeros, so "0042" shows as "42". payNumber is reused only as
                ' scratch here. If a conversion throws, that string keeps its original text; if
                ' only the second one fails, the PO number is already converted.
                payNumber = CInt(sPoNumber) : sPoNumber = payNumber.ToString
                payNumber = CInt(sAcctLine) : sAcctLine = payNumber.ToString
            Catch ex As Exception
            End Try

            Dim message As String = "PO: " & sPoNumber & ControlChars.NewLine _
            & "Account Line: " & sAcctLine & ControlChars.NewLine _
            & "Payment Line: " & sPayNumber & ControlChars.NewLine _
            & "Payment type: " & actionInfo & ControlChars.NewLine _
            & "Date: " & FormatTELTANORDateString(poPayment.Value.InvDate) & ControlChars.NewLine _
            & "Desc: " & poPayment.Value.InvNo & ControlChars.NewLine _
            & "Liquidate: " & sLiq & ControlChars.NewLine _
            & "Amount: " & sAmount
            ' Captured again just before switching to delete mode, so cancel and completion return
            ' to the mode in effect at this point.
            priorModeOrig = Mode
            Me.DisplayMode(TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.DATA_DELETE_MODE, "Delete")

            ' Only a No result cancels the delete; any other result returned by this overload goes
            ' on to delete. The extra arguments supply custom button captions and layout.
            If MessageBox.Show(message & ControlChars.NewLine & ControlChars.NewLine & "Are you sure you want to delete this payment line?", "Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, "OK", "Yes - Delete", "No - Don't Delete", "Cancel", "Abort", "Retry", "Ignore", 400, Nothing, HorizontalAlignment.Left, False, "OK", 0) _
                                = Windows.Forms.DialogResult.No Then
                row.DefaultCellStyle.BackColor = origBackcolor
                Me.DisplayMode(priorModeOrig, "")
                Return False
            End If

            Me.DisplayStatus("deleting ...")
            ' The clone keeps the other fields of the current payment set, and its array is
            ' replaced by a single element so only the selected payment is sent for deletion.
            Dim poPayments As POManager.POPaymentRecords = CType(CurrPOPaymentRecords.Clone, POManager.POPaymentRecords)
            ReDim poPayments.POPayments(0)
            poPayments.POPayments(0) = poPayment
            Dim result As POManager.DeletePORecordResult = POManager.DeletePORecord(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo, poPayments)
            If (result.IsSuccessful) Then
                Me.DisplayStatus("delete succeeded")

                Try
                    ' Reactivates the row of the current account line. Errors here are swallowed
                    ' so a refresh problem does not turn a successful delete into a reported
                    ' failure.
                    Dim rowIndex As Integer = Me.GetAccountRowIndex(CurrAccountLineNumber)
                    If rowIndex = -1 Then
                        'just ignore - if no account rows, then all rows were deleted
                    Else
                        Me.ActivateAccountRow(rowIndex, True)
                    End If
                Catch ex As Exception
                End Try
                ' The server result text replaces "delete succeeded" in the status bar.
                Me.DisplayStatus(result.ToString)
                Me.SelectLastPaymentRow()


                'need to update liq in grid
                Try
                    Me.CurrPurchaseOrderRecord.GetPOPaymentBalances(EntryPoint._MySocketProxy, TELTANORClass.UserDiNo, Me.qtbFY.Text, Me.qtbPONumber.Text, CurrAccountLineNumber.ToString.PadLeft(4, "0"c), "0")
                Catch ex As Exception
                End Try


                ' Column 5 holds each payment row's line number, padded to four digits as the key
                ' for Rows.Find. The found balance is written into column 4. The Select result is
                ' discarded. A missing row or key raises an error that is swallowed, so that row
                ' keeps its old balance.
                For rc As Integer = 0 To Me.qgPOPayments.RowCount - 1
                    Try
                        'Get balance amounts
                        Dim sSelect As String = "colLineNumber = " & Me.qgPOPayments(5, rc).Value.ToString.PadLeft(4, "0"c)
                        Me.CurrPurchaseOrderRecord.POPaymentBalance.Select(sSelect)
                        Dim dr As DataRow = Me.CurrPurchaseOrderRecord.POPaymentBalance.Rows.Find(Me.qgPOPayments(5, rc).Value.ToString.PadLeft(4, "0"c))
                        Me.qgPOPayments(4, rc).Value = dr("colBalance").ToString

                    Catch ex As Exception

                    End Try
                Next

            Else
                ' On failure the server's error text is shown in a critical message box and the
                ' row's colour is restored; the grid is not refreshed.
                Dim Msg As New StringBuilder
                Msg.AppendLine("The following errors occurred: ")
                Msg.AppendLine(result.ToString)
                MsgBox(Msg.ToString, MsgBoxStyle.Critical, "Error deleting PO data")

                row.DefaultCellStyle.BackColor = origBackcolor

            End If
            ' Restores the mode captured before delete mode on both success and failure.
            Me.DisplayMode(priorModeOrig, "")
            Return result.IsSuccessful
        Catch ex As Exception
            ' row is Nothing if the exception occurred before the current row was read, so the
            ' colour is restored only when it was obtained.
            If row IsNot Nothing Then row.DefaultCellStyle.BackColor = origBackcolor
            Me.DisplayMode(priorModeOrig, "")
            Me.DisplayStatus(ex.Message)
            Return False
        Finally
            _isDeleting = False

        End Try

    End Function
    ''' <summary>
    ''' The data argument is ignored; the delete always acts on the grid's current row.
    ''' </summary>
    Public Function DeleteData(ByVal data As Object) As Boolean Implements IDataForm.DeleteData
        Return Me.DeleteData()
    End Function
    ''' <summary>
    ''' Pushes text to the user-security display of _SSManager, when present, and swallows any error
    ''' it raises.
    ''' </summary>
    Private Sub DisplayUsersec(ByVal s As String)
        If _SSManager IsNot Nothing Then
            Try
                _SSManager.setUsersecString(s)
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Loads and shows the PO and its payments. _sBADStatus is cleared at the start and shown on
    ''' the main form in Finally if anything set it during the load.
    ''' </summary>
    Public Sub DisplayData() Implements IDataForm.DisplayData

        _sBADStatus = ""
        ' Skips the load while the form is closing after a save, and ignores re-entrant calls
        ' while a load is already running.
        If _ClosingAfterSave Then Exit Sub
        If _displayingData Then Exit Sub
        _displayingData = True
        Try

        ' Trim(Nothing) is "", so clearing the status this way adds nothing to the
        ' displayed-message log.
        Me.DisplayStatus(Nothing)
        frmWait.WaitMessage = "Retrieving PO Payments information..."
        Try
            ' The wait form is shown only if it is not already visible and is always closed in
            ' Finally; display errors are ignored.
            If Not frmWait.Visible Then
                frmWait.Show()
            End If
        Catch ex As Exception
        End Try

        ' With no PO or a non-numeric PO number, the account line, account record and payments are
        ' reset and _POData becomes the current PO.
        If (CurrPurchaseOrderRecord Is Nothing) OrElse Not IsNumeric(CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo) Then
            CurrAccountLineNumber = -1
            CurrAccountRecord = Nothing
            If (CurrPOPaymentRecords IsNot Nothing) Then CurrPOPaymentRecords.POPayments = Nothing
            CurrPurchaseOrderRecord = _POData
            Me.DisplayPurchaseOrderRecord()
        ElseIf (Not _DisplayCalledFromMe) AndAlso (_POData IsNot Nothing) Then
            If (CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo <> _POData._PurchaseOrder.POHeaderRec.PohxNo) Then
                CurrAccountLineNumber = -1
                CurrAccountRecord = Nothing
                CurrPOPaymentRecords.POPayments = Nothing
                CurrPurchaseOrderRecord = _POData
            End If
            Me.DisplayPurchaseOrderRecord()

        End If

        If (CurrPurchaseOrderRecord Is Nothing) OrElse (CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo Is Nothing) Then
            Me.DisplayStatus("Purchase Order not found")
        Else
            ' The requisition header and payments are fetched for CurrFY and the PO number. The
            ' payment request also passes CurrAccountLineNumber, which is -1 after a reset.
            Dim POReqRecordParms As New POManager.POReqHeaderRecordRequestParms(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo, CurrFY, CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo)
            Me.CurrPOReqHeaderRecord = POManager.GetPOReqHeaderRecord(EntryPoint._MySocketProxy, POReqRecordParms)

            Me.DisplayStatus("getting payments ...")
            Dim payRecParms As New POManager.POPaymentRecordRequestParms(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo, CurrFY, CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo, CurrAccountLineNumber)

            ' Times the payment fetch and writes the duration in seconds to the server-call log.
            Dim tmStart As DateTime = Now
            Me.CurrPOPaymentRecords = POManager.GetPOPaymentRecord(EntryPoint._MySocketProxy, payRecParms)
            Dim tmTotal As TimeSpan = (Now - tmStart)
            ServerCallInProgressLogger("frmPOPaymentsX.DisplayData.GetPOPaymentRecord took " & tmTotal.TotalSeconds.ToString & " seconds", False, True)

            Me.DisplayStatus("")
            ' The audit check runs once per time the flag is set, because the flag is cleared
            ' right after.
            If Me._ApyAuditCallNeeded Then
                Call Me.CheckApyAudit()
                Me._ApyAuditCallNeeded = False
            End If

            Dim tmA As DateTime
            Dim tmB As DateTime
            tmA = Now
            tmB = Now
            If _UsePOPaymentsDataset Then
                ServerCallInProgressLogger("_______________ modern _______________", False, True)

                tmA = Now

                tmB = Now

                ' The dataset must be built before FillDataSet fills it; the arguments match the
                ' traditional DisplayPOPayments call below.
                Me.MakeDataSet()
                Me.FillDataSet(-1, 0, False)
                tmTotal = (Now - tmA)
                ServerCallInProgressLogger("filled the dataset in " & tmTotal.TotalSeconds.ToString, False, True)

                ServerCallInProgressLogger("_______________  _______________", False, True)
            Else
                ' the next line seems really strange.  it seem like we should clear out the grid and recreate and reset all the columns but here we are just clearing the datasource and handling everything in code here - maybe Cloud related.
                qgPOPaymentDetail.DataSource = Nothing


                ServerCallInProgressLogger("_______________ traditional _______________", False, True)

                tmA = Now
                ' The traditional path fills qgPOPaymentDetail in code after its DataSource has
                ' been cleared.
                DisplayPOPayments(-1, 0, False)
                tmTotal = (Now - tmA)
                ServerCallInProgressLogger("frmPOPaymentsX.DisplayData.DisplayPOPayments took " & tmTotal.TotalSeconds.ToString & " seconds", False, True)
                ServerCallInProgressLogger("_______________  _______________", False, True)
            End If
        End If

        Try
            ' Errors while checking for notes are ignored so the attachment summary still runs.
            Me.CheckForNotes()
        Catch ex As Exception

        End Try

        Dim attachPOText As String = ""
        Dim attachReqText As String = ""

        Dim attachPOPayText As String = ""
        Dim attachReqPayText As String = ""

        Dim attachPMText As String = ""
        Dim attachReqPMText As String = ""

        Try

            mnuUserSecs.Visible = False

            'get user security for attachments
            _ATTCHPO = _USERSEC_ATTACH(DocumentTypeAsValue(DocumentType.PurchaseOrder, True))
            ' Permission flags for each document type decide which attachment summaries are built
            ' below.
            _ATTCHRQ = _USERSEC_ATTACH(DocumentTypeAsValue(DocumentType.Requisition, True))
            _ATTCHPM = _USERSEC_ATTACH(DocumentTypeAsValue(DocumentType.POPayments, True))
            Dim attachTable As New DataTable("dtAttachments")

            ' Attachment counts are built only on a "QDBI" server. UseAPIAttachments chooses
            ' between a quick-view form that holds the data and a list returned by the API.
            If _ATTCHPO AndAlso EntryPoint._MySocketProxy.ServerDataType.Trim = "QDBI" Then
                If Not UserSecurityManager.USERSEC_ATCHNEW.UseAPIAttachments Then
                    Try
                        ' The viewer is created lazily and recreated after disposal. The handler
                        ' is removed before being added, so the form subscribes once.
                        If _VFQ_PO Is Nothing OrElse _VFQ_PO.IsDisposed Then
                            _VFQ_PO = New frmViewFilesQuick
                            RemoveHandler _VFQ_PO.RecordsChanged, AddressOf QuickViewRecordsChangedPO
                            AddHandler _VFQ_PO.RecordsChanged, AddressOf QuickViewRecordsChangedPO
                        End If
                    Catch ex As Exception
                    End Try
                    Call _VFQ_PO.GetAttachmentData(DocumentTypeAsValue(DocumentType.PurchaseOrder, False), Me.qtbPONumber.Text, TELTANORClass.UserDiNo, Me.qtbFY.Text)
                    If _VFQ_PO.FileReceived Then
                        attachPOText &= "PO: Y (" & _VFQ_PO.FileReceivedCount & ")"
                    Else
                        attachPOText &= "PO: N"
                    End If
                Else
                    Try
                        ' Cleared first so a table from an earlier lookup is never counted. If the
                        ' API call throws, the table stays Nothing and the text becomes "PO: N".
                        attachTable = Nothing
                        Dim Parms As New List(Of TELTANORSystem.ModGlobal.AttachmemtParms)
                        Dim aParm As New TELTANORSystem.ModGlobal.AttachmemtParms
                        aParm.DocType = "PO"
                        aParm.DocRef = Me.qtbPONumber.Text.Trim
                        Parms.Add(aParm)
                        attachTable = TELTANORSystem.ModGlobal.GetAttachmentList(TELTANORClass.UserName, Convert.ToInt32(TELTANORClass.UserDiNo), Convert.ToInt32(TELTANORClass.UserYear), Parms, "APY")

                    Catch ex As Exception
                    End Try
                    If attachTable IsNot Nothing AndAlso (attachTable.Rows.Count > 0) Then
                        attachPOText &= "PO: Y (" & attachTable.Rows.Count & ")"
                    Else
                        attachPOText &= "PO: N"
                    End If
                End If
            End If

            If _ATTCHPM AndAlso EntryPoint._MySocketProxy.ServerDataType.Trim = "QDBI" Then
                If Not UserSecurityManager.USERSEC_ATCHNEW.UseAPIAttachments Then
                    Try
                        If _VFQ_PM Is Nothing OrElse _VFQ_PM.IsDisposed Then
                            _VFQ_PM = New frmViewFilesQuick
                            RemoveHandler _VFQ_PM.RecordsChanged, AddressOf QuickViewRecordsChangedPM
                            AddHandler _VFQ_PM.RecordsChanged, AddressOf QuickViewRecordsChangedPM
                        End If
                    Catch ex As Exception
                    End Try
                    ' Same PO number and fiscal year as the PO lookup, but with the POPayments
                    ' document type.
                    Call _VFQ_PM.GetAttachmentData(DocumentTypeAsValue(DocumentType.POPayments, False), Me.qtbPONumber.Text, TELTANORClass.UserDiNo, Me.qtbFY.Text)
                    If _VFQ_PM.FileReceived Then
                        attachPMText &= "PM: Y (" & _VFQ_PM.FileReceivedCount & ")"
                    Else
                        attachPMText &= "PM: N"
                    End If
                Else
                    ' Unlike the PO branch, the text is set inside the Try, so an API error leaves
                    ' attachPMText empty and PM is left out of the link.
                    Try
                        attachTable = Nothing
                        Dim Parms As New List(Of TELTANORSystem.ModGlobal.AttachmemtParms)
                        Dim aParm As New TELTANORSystem.ModGlobal.AttachmemtParms
                        aParm.DocType = "PM"
                        aParm.DocRef = Me.qtbPONumber.Text.Trim
                        Parms.Add(aParm)
                        attachTable = TELTANORSystem.ModGlobal.GetAttachmentList(TELTANORClass.UserName, Convert.ToInt32(TELTANORClass.UserDiNo), Convert.ToInt32(TELTANORClass.UserYear), Parms, "APY")

                        If attachTable IsNot Nothing AndAlso (attachTable.Rows.Count > 0) Then
                            attachPMText &= "PM: Y (" & attachTable.Rows.Count & ")"
                        Else
                            attachPMText &= "PM: N"
                        End If

                    Catch ex As Exception
                    End Try

                End If
            End If

            If _ATTCHRQ AndAlso EntryPoint._MySocketProxy.ServerDataType.Trim = "QDBI" Then
                Try
                    If _VFQ_REQ Is Nothing OrElse _VFQ_REQ.IsDisposed Then
                        _VFQ_REQ = New frmViewFilesQuick
                        RemoveHandler _VFQ_REQ.RecordsChanged, AddressOf QuickViewRecordsChangedREQ
                        AddHandler _VFQ_REQ.RecordsChanged, AddressOf QuickViewRecordsChangedREQ
                    End If
                Catch ex As Exception
                End Try

                ' The requisition summary is built only when the requisition number box holds a
                ' number; otherwise REQ is left out.
                If IsNumeric(Me.qtbReqNumber.Text) Then
                    If Not UserSecurityManager.USERSEC_ATCHNEW.UseAPIAttachments Then
                        Call _VFQ_REQ.GetAttachmentData(DocumentTypeAsValue(DocumentType.Requisition, False), Me.qtbReqNumber.Text, TELTANORClass.UserDiNo, Me.qtbFY.Text)
                        If _VFQ_REQ.FileReceived Then
                            attachReqText &= "REQ: Y (" & _VFQ_REQ.FileReceivedCount & ")"
                        Else
                            attachReqText &= "REQ: N"
                        End If
                    Else
                        Try
                            attachTable = Nothing
                            Dim Parms As New List(Of TELTANORSystem.ModGlobal.AttachmemtParms)
                            Dim aParm As New TELTANORSystem.ModGlobal.AttachmemtParms
                            aParm.DocType = "REQ"
                            aParm.DocRef = Me.qtbReqNumber.Text.Trim
                            Parms.Add(aParm)
                            attachTable = TELTANORSystem.ModGlobal.GetAttachmentList(TELTANORClass.UserName, Convert.ToInt32(TELTANORClass.UserDiNo), Convert.ToInt32(TELTANORClass.UserYear), Parms, "APY")

                            If attachTable IsNot Nothing AndAlso (attachTable.Rows.Count > 0) Then
                                attachReqText &= "REQ: Y (" & attachTable.Rows.Count & ")"
                            Else
                                attachReqText &= "REQ: N"
                            End If
                        Catch ex As Exception
                        End Try

                    End If
                End If

            End If

            ' ok, now we have pieces

            If Not (attachPOText = "") Then attachPOPayText = attachPOText


            ' The pieces are joined with ", " in PO, PM, REQ order, skipping empty ones. For
            ' example, "PO: Y (2)" and "PM: N" give "Attach PO: Y (2), PM: N"; with no pieces the
            ' link text is empty.
            If Not (attachPMText = "") Then
                If attachPOPayText = "" Then
                    attachPOPayText = attachPMText
                Else
                    attachPOPayText &= ", " & attachPMText
                End If
            End If

            If Not (attachReqText = "") Then
                If attachPOPayText = "" Then
                    attachPOPayText = attachReqText
                Else
                    attachPOPayText &= ", " & attachReqText
                End If
            End If

            If Not (attachPOPayText = "") Then attachPOPayText = "Attach " & attachPOPayText

            Me.lnkAttachments.Text = attachPOPayText

            If (Not CurrPurchaseOrderRecord Is Nothing) AndAlso IsNumeric(CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo) Then
                ' A PO from a year other than the user's year gets only this inspection-only
                ' status message here.
                If (CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxYear <> TELTANORClass.UserYear) Then
                    ' OK, we need to allow them to see, atleast inspection only
                    Me.DisplayStatus("This PO can only be inspected because it is not in fiscal year " & GetFullYear(TELTANORClass.UserYear))
                End If
            End If
        Catch
        End Try

        Finally
        Try
            ' Closing errors are ignored so the _displayingData flag below is always reset.
            frmWait.Close()
        Catch
        End Try

        If _sBADStatus <> "" Then
            EntryPoint._mainForm.DisplayStatus(_sBADStatus, "", False, False)
        End If
        _displayingData = False
        End Try

    End Sub
    ''' <summary>
    ''' An empty vendor number clears the vendor record and extra addresses. The same vendor as the
    ''' current record does nothing. Any other number goes to the vendor display control, and
    ''' CurrVendorRecord is not changed here.
    ''' </summary>
    Private Sub UpdateVendorInformation(ByVal vendorNumber As String)
        If String.IsNullOrEmpty(vendorNumber) Then
            Me.CurrVendorRecord = Nothing
            Me.CurrVendorAddtlAddresses = Nothing
            Return
        End If

        If (Me.CurrVendorRecord IsNot Nothing) AndAlso Me.CurrVendorRecord.Value.No = vendorNumber Then
            Return
        End If

        Me.UcVendorDisplay1.VendorNumber = vendorNumber


    End Sub

    ''' <summary>
    ''' The data argument is ignored; the form reloads from its own current PO state.
    ''' </summary>
    Public Sub DisplayData(ByVal data As Object) Implements IDataForm.DisplayData
        Me.DisplayData()
    End Sub


    Public Sub DisplayData(ByVal data As Object, ByVal mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.DisplayData
        ' The mode is set before loading, so the display runs in the requested mode.
        Me.Mode = mode
        Me.DisplayData()
    End Sub

    ''' <summary>
    ''' Also copies the message to the change-payments form, but only while that form is flagged as
    ''' showing; errors there are swallowed.
    ''' </summary>
    Public Sub DisplayStatus(ByVal msg As String, ByVal DisplayOnEntryFormAlso As Boolean)
        Me.DisplayStatus(msg)
        If DisplayOnEntryFormAlso Then

            If _ChangeFormShowing Then
                Try
                    _frmChangePOPaymentsX.DisplayStatus(msg)
                Catch ex As Exception
                End Try

            End If
        End If
    End Sub

    Public Sub DisplayStatus(ByVal msg As String) Implements IDataForm.DisplayStatus
        ' Only non-blank messages are logged under "PO Payments". Blank or Nothing is still
        ' forwarded below, which clears the status line.
        If Trim(msg) <> "" Then
            Call modGlobal.AddDisplayedMessage("PO Payments", msg)
        End If

        Try
            If _SSManager Is Nothing Then Exit Sub
            _SSManager.setStatusMessage(msg)
        Catch ex As Exception

        End Try
    End Sub

End Class
