' Saves a set of PO invoice payment records to the server through a socket exchange in three
' phases, then runs follow-up steps on success. SaveData validates, builds _POPRecords through
' BuildRecords, and sends a start command (status "01"). It then sends the records in pairs
' (status "02") and finally a closing command (status "03"), after attaching ProcessAPReturn and
' HandleTimeout to the socket callback. It pumps messages with Application.DoEvents until one of
' those handlers clears _IsProcessing, and reads _booSaveSuccessful, which the handlers set. On
' success it marks the separate-check value on the grid's lines, optionally runs an APY audit REST
' call per record, refreshes balances, the grid and the calling form.
Imports TELTANORSystem.GUI.Constants

Partial Public Class frmPOPaymentsInvoice
    Inherits System.Windows.Forms.Form
    Implements IDataForm

    ''' <summary>
    ''' When True, SetDirtyFlag ignores control changes.
    ''' </summary>
    Private _SkipValidation As Boolean
    ''' <summary>
    ''' Cleared by SaveData only after the server reports success.
    ''' </summary>
    Private _isDirty As Boolean

    ''' <summary>
    ''' Together with _FormIsClosing, gates SetDirtyFlag so changes before loading completes or
    ''' while closing are not counted as edits.
    ''' </summary>
    Private _FormLoaded As Boolean
    Private _FormIsClosing As Boolean

    ''' <summary>
    ''' Advanced by the number of records sent after each successful save.
    ''' </summary>
    Private _LastSeqNum As Integer
    ''' <summary>
    ''' Written by ProcessAPReturn while SaveData waits; reset to False at the start of each save,
    ''' so any outcome other than a status 3 reply reads as failure.
    ''' </summary>
    Private _booSaveSuccessful As Boolean
    ''' <summary>
    ''' Busy flag for SaveData's wait loop; cleared by ProcessAPReturn on a terminal reply or by
    ''' HandleTimeout.
    ''' </summary>
    Private _IsProcessing As Boolean

    ''' <summary>
    ''' Filled by BuildRecords and sent to the server in pairs; an element 0 whose Line is Nothing
    ''' means there is nothing to add.
    ''' </summary>
    Private _POPRecords() As TELTANORSystem.Databases.GLDSYS.PO_PAYMENT

#Region "PO grid functions"
    'Function added to handle all of the counter for the last pay
    Private Function UpdateSeparateCheck() As Boolean
        ' For each grid row, reads the line number, fetches that line's payment records from the
        ' server and sets DescRfu to the separate-check value on unpaid P or F records. Changed
        ' lines are written back with ChangePORecord. It returns False at the first failed write,
        ' leaving later rows unprocessed, and returns True otherwise.
        Dim intLn As Integer
        Dim i As Integer
        For i = 0 To Me.qgPOPayments.RowCount - 1 Step 1
            ' intLn is declared outside the loop, so a row with an empty line number reuses the
            ' previous row's value (0 on the first row); a value that fails to parse becomes 0.
            If Me.qgPOPayments.GetCellValue(Me.qgPOPayments.Columns("colLineNo").Index, i) IsNot Nothing Then
                Integer.TryParse(Me.qgPOPayments.GetCellValue(Me.qgPOPayments.Columns("colLineNo").Index, i).ToString(),
                                 intLn)
            End If
            Dim r As POManager.POPaymentRecords
            Dim rcrdParms As New POManager.POPaymentRecordRequestParms(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo, CurrFY,
                                                                           Me.CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo,
                                                                           intLn)
            ' One server fetch per grid row.
            r = POManager.GetPOPaymentRecord(EntryPoint._MySocketProxy, rcrdParms)
            Dim booChanged As Boolean = False
            'We need to iterate through all the records on that line to see if any requires a separate check.
            For Each row As POManager.POPaymentRecord In r.POPayments
                If isZeroDate(row.Value.DatePaid) Then 'We only want to change it if it has not been paid
                    'We only apply it to Open transactions
                    If row.Value.Status = "P" OrElse row.Value.Status = "F" Then
                        ' Records already carrying the value are left alone, so a line is only
                        ' written when something actually changed.
                        If row.Value.DescRfu <> frmChangePOPaymentsXSeparateCheckValue Then
                            'Update the description here.
                            Dim rowValue As TELTANORSystem.Databases.GLDSYS.PO_PAYMENT = row.Value
                            rowValue.DescRfu = frmChangePOPaymentsXSeparateCheckValue
                            row.Value = rowValue
                            booChanged = True
                        End If

                    End If
                End If
            Next
            ' Only lines with at least one changed record are sent back to the server.
            If booChanged Then
                'Save the record
                Dim Result As TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.TransactionStatus
                Result = POManager.ChangePORecord(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo, r, Space(1), _IsOverrideMode)
                If Not Result.IsSuccessful Then
                    Return False
                End If
            End If
        Next
        Return True
    End Function
#End Region

#Region " VALIDATION Functions "

    ''' <summary>Saves and validates the form by passing control to more specific subs</summary><history></history>
    Public Function SaveData() As Boolean Implements IDataForm.SaveData
        ' ValidateChildren runs the controls' own validation first; any failure stops the save
        ' before ValidateData runs.
        If not Me.ValidateChildren Then
            return false
        End If

        ' Put validation first then the mode specific functions 
        If ValidateData() = False Then Return False

        ' Disabled for the whole exchange; every return after this point re-enables the form
        ' first.
        Me.Enabled = False

        _booSaveSuccessful = False
        BuildRecords()
        Dim VendorNumber As String
        Dim VendorName As String
        Dim InvoiceNumber As String
        Dim Filler As String

        Try
            ' The Try also covers _POPRecords being Nothing or empty: indexing element 0 then
            ' throws, and the catch gives the same message.
            If _POPRecords(0).Line Is Nothing Then
                DisplayStatus("No details will be added. All lines are either Closed or have the maximum number of payments.")
                Me.Enabled = True
                Return False
            End If
        Catch ex As Exception
            DisplayStatus("No details will be added. All lines are either Closed or have the maximum number of payments.")
            Me.Enabled = True
            Return False
        End Try

        ' These four strings serve as the command, option, status and payload fields of each
        ' ServerCommandInfo, as the inline comments below mark.
        VendorNumber = Nothing
        VendorName = ""
        InvoiceNumber = ""
        Filler = ""

        ' Each send first resets the callback's record cache and suppresses its status display.
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = True

        VendorName = "07" 'Command
        InvoiceNumber = "06" 'Option
        Filler = "01" 'Status

        ' The district number is left-padded with zeros to three characters, e.g. "5" becomes
        ' "005", or "005Y" in override mode; PadLeft leaves longer values unchanged.
        VendorNumber = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo.PadLeft(3, "0"c)
        If _IsOverrideMode Then VendorNumber &= "Y"
        _IsProcessing = True

        'Create the record.
        Dim infoServerTaskInfo As New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "AP", "GENERAL")
        ' Start command: command 07, option 06, status 01, with the district payload.
        EntryPoint._MySocketProxy.SendCommand(infoServerTaskInfo,
                               New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(infoServerTaskInfo,
                                                                                 VendorName, InvoiceNumber, Filler, "N",
                                                                                 VendorNumber))

        Dim _intLoopCounter As Integer
        ' One send per pair of records, rounded up: 5 records give Ceiling(2.5) = 3 sends.
        _intLoopCounter = CInt(Math.Ceiling(_POPRecords.Length / 2))
        Dim recordIndex As Integer
        recordIndex = 0

        For x As Integer = 0 To _intLoopCounter - 1 Step 1
            ' The payload is replaced each pass, so it never carries over records from the
            ' previous send.
            VendorNumber = _POPRecords(recordIndex).AsString(EntryPoint._MySocketProxy.ServerDataType)
            recordIndex += 1
            ' The second record is appended only when index recordIndex exists, so an odd count ends
            ' with a single-record send.
            If recordIndex + 1 <= _POPRecords.Length Then
                'build the second record
                VendorNumber &= _POPRecords(recordIndex).AsString(EntryPoint._MySocketProxy.
                                    ServerDataType)
                recordIndex += 1
            End If
            EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
            EntryPoint._SCB.ResetRecords()
            EntryPoint._SCB.SuppressStatus = True

            ' Status 02 marks the record-data sends between the start and closing commands.
            Filler = "02" 'Status

            'Create the record.
            Dim infoServerTaskInfoA As New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "AP",
                                                                       "GENERAL")
            Dim infoCommand As New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(infoServerTaskInfoA, VendorName,
                                                                                          InvoiceNumber, Filler, "N",
                                                                                          VendorNumber)
            ' recordIndex is even only after a pair was sent; with five records the sends are flagged
            ' "2", "2" and then "1".
            infoCommand.NumberOfRecords = IIf(recordIndex Mod 2 = 0, 2, 1).ToString
            With EntryPoint._MySocketProxy
                .CommandInfo = infoCommand
                .SendCommand(infoServerTaskInfoA, .CommandInfo)
            End With
        Next

        ' The closing command carries an empty payload.
        Filler = "03" 'Status
        VendorNumber = ""
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = True

        ' The handlers are attached just before the closing send. ProcessAPReturn, on a terminal
        ' reply, and HandleTimeout detach them again.
        AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf Me.ProcessAPReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf Me.HandleTimeout

        'Create the record.
        Dim infoServerTaskInfoB As New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "AP",
                                                                   "GENERAL")
        EntryPoint._MySocketProxy.SendCommand(infoServerTaskInfoB,
                          New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(infoServerTaskInfoB,
                                                                            VendorName, InvoiceNumber, Filler,
                                                                            "N", VendorNumber))
        ' The loop pumps Windows messages until a handler clears the flag; a status 5 reply leaves
        ' it set, so waiting continues.
        _IsProcessing = True
        While _IsProcessing
            Application.DoEvents()
        End While

        If _booSaveSuccessful Then
            'Add in the seperation of the check if the rules are met. During setup.

            Dim booSeparateCheckSaved As Boolean = UpdateSeparateCheck()

            Dim APYAudit As Boolean = UserSecurityManager.USERSEC_APYAUDIT.APYAuditActivated

            If APYAudit = True Then
                'check to see if number of invoice is greater then number of payments if so use the last one (final)
                If CurrPOPaymentRecords.POPayments(CurrPOPaymentRecords.POPayments.Length - 1).Value.Status.Trim = "F" OrElse
                    CurrPOPaymentRecords.POPayments(CurrPOPaymentRecords.POPayments.Length - 1).Value.Status.Trim = "P" Then

                    ' One audit evaluation per saved record. Each call uses that record's SeqNo
                    ' but the last payment's amount as OverrideAmt.
                    For Each row As TELTANORSystem.Databases.GLDSYS.PO_PAYMENT In _POPRecords

                        Dim ae As TELTANORNetRestClients.DTO.Finance.AccountsPayable.APAuditRequestDto = New TELTANORNetRestClients.DTO.Finance.AccountsPayable.APAuditRequestDto
                        Dim strTransType As String = CurrPOPaymentRecords.PONumber.Trim
                        ae.DiNo = Convert.ToInt32(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo)
                        ae.RefNo = Convert.ToInt32(strTransType)
                        ae.TransType = "PO"
                        ae.ValidateOnly = False
                        ae.YrNo = Convert.ToInt32(modGlobal.GetFullYear(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear))
                        ae.OverrideAmt = Convert.ToDecimal(CurrPOPaymentRecords.POPayments(CurrPOPaymentRecords.POPayments.Length - 1).Value.Amount)
                        ae.SeqNo = Convert.ToInt32(row.SeqNo)

                        Dim m As String = ""
                        Dim RestCallSendReceiveVendor As TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.Finance.AccountsPayable.APAuditDto) = New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.Finance.AccountsPayable.APAuditDto)
                        Dim auditResult As TELTANORNetRestClients.DTO.Finance.AccountsPayable.APAuditDto = Nothing

                        ' lblAudit ends up showing the last successful evaluation in the loop,
                        ' since a failed call leaves it unchanged.
                        If RestCallSendReceiveVendor.UpDateSingleRecord("/accountspayable/APAuditEvaluate", auditResult, m, ae) Then
                            If auditResult.Qualified = True Then
                                DisplayStatus("Apy Audit required.")
                                MsgBox("Item flagged for audit.", MsgBoxStyle.Information, "APY Audit")
                                lblAudit.Visible = True
                            Else
                                lblAudit.Visible = False
                            End If
                        Else
                            ' When the call fails, m holds the message and auditResult is not read.
                            DisplayStatus(m)
                        End If

                    Next

                End If
            End If

            ' E.g. 10 plus 3 records sent gives 13.
            _LastSeqNum += _POPRecords.Length

            ' Balances are reloaded from the server before the grid is rebuilt.
            CurrPurchaseOrderRecord.GetPOPaymentBalances(EntryPoint._MySocketProxy, TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo,
                                                         _POData._PurchaseOrder.POHeaderRec.PohxYear,
                                                         _POData._PurchaseOrder.POHeaderRec.PohxNo, "0000", "0")

            AddAccountInfoToGrid()
            ' Cleared only on this success path; a failed save leaves the form dirty.
            _isDirty = False
            If booSeparateCheckSaved Then
                DisplayStatus("Update Complete")
            Else
                DisplayStatus("Update Complete, but the separate check could not be saved")
                MsgBox("The payments were saved, but the separate check could not be saved.", MsgBoxStyle.Exclamation, "Separate Check")
            End If

            'Update the calling form if necessary
            If CallingForm IsNot Nothing Then
                ' Only a frmPOPaymentsX caller is refreshed, and any exception from its refresh is
                ' ignored, so the save still reports success.
                Dim frmCallingForm As frmPOPaymentsX = TryCast(CallingForm, frmPOPaymentsX)
                If Not frmCallingForm Is Nothing Then
                    Try
                        frmCallingForm.RefreshData(False)
                    Catch ex As System.Exception
                    End Try
                End If
            End If

        Else
            DisplayStatus("Update Failed")
        End If 'successful
        Me.Enabled = True
        ' Reflects only the server's reply; a failed separate-check update does not change it.
        Return _booSaveSuccessful
    End Function

    ''' <summary>
    ''' Acts only on command 7 with option 6. Status 3 means success, while 4 and any other status
    ''' mean failure; all three stop the wait and detach the handlers. Status 5 records failure but
    ''' keeps waiting with the handlers attached, so a later status 3 can still succeed. E.g. strCmd
    ''' "07" converts to 7.
    ''' </summary>
    Private Sub ProcessAPReturn(ByVal sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET,
        ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)
        ' Replies with another command or option change nothing, so SaveData keeps waiting.
        Select Case CLng(MH.strCmd)
            Case 7 'Loop the commands were acknowledged
                Select Case CInt(MH.strOption)
                    Case 6
                        Select Case CInt(MH.strStatus)
                            Case 3
                                _IsProcessing = False
                                _booSaveSuccessful = True
                                remDatabaseEventHandles()
                            Case 4
                                _IsProcessing = False
                                _booSaveSuccessful = False
                                remDatabaseEventHandles()
                            Case 5
                                _booSaveSuccessful = False
                            Case Else
                                _IsProcessing = False
                                _booSaveSuccessful = False
                                remDatabaseEventHandles()
                        End Select
                End Select 'strOption Cases
            Case Else
                'Not handled
        End Select 'case strCmd 
    End Sub

    ''' <summary>
    ''' Ends the wait without touching _booSaveSuccessful. Since SaveData set it False before
    ''' sending and only a status 3 reply sets it True, a timeout makes SaveData report "Update
    ''' Failed".
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)
        Try
            ' Removing a handler that is not attached does nothing, so every exit can use the same
            ' removals.
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf Me.ProcessAPReturn
        Catch ex As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf Me.ProcessAPReturn
        Catch ex As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf Me.HandleTimeout
        Catch ex As Exception
        End Try

        _IsProcessing = False
        DisplayStatus("Server timed out")
    End Sub

    ''' <summary>
    ''' Called on each terminal reply. Each removal has its own Try, so one failure does not skip
    ''' the others.
    ''' </summary>
    Private Sub remDatabaseEventHandles()
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf Me.ProcessAPReturn
        Catch ex As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf Me.ProcessAPReturn
        Catch ex As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf Me.HandleTimeout
        Catch ex As Exception
        End Try
    End Sub

    Public Function SaveData(ByVal data As Object) As Boolean Implements IDataForm.SaveData
    End Function

#End Region

#Region "Form Level Data Handling"

    ''' <summary>Sets the dirty flag property whenever a control changes its value by sending all textboxes through
    ''' this proc by adding the handles</summary><history></history>
    Public Sub SetDirtyFlag() Implements IDataForm.SetDirtyFlag
        ' Changes arriving before _FormLoaded is set, during closing or while validation is
        ' skipped do not mark the form dirty.
        If _FormLoaded _
           AndAlso Not _FormIsClosing _
           AndAlso Not _SkipValidation Then
            IsDirty = True
        End If
    End Sub

    ''' <summary>Set Form mode sets whether new or update and disables the specific control names for each option</summary><history></history>
    Public Sub SetFormMode() Implements IDataForm.SetFormMode
        ' Uses the form's Mode property, which ShowForm sets.
        SetFormMode(Mode)
    End Sub

    ''' <summary>
    ''' Every mode gets the same caption and enables the same controls.
    ''' </summary>
    Public Sub SetFormMode(ByVal mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.SetFormMode
        'The functionality is absolutely identical for this form on New and Update
        'because any field that can not now be updated, will never be.
        DisplayMode(mode, "")

        _FormCaption = "Add PO Invoice Payments"
        Me.btnVALookup.Visible = True
        Me.tsbSaveandReturn.Enabled = True
        Me.tsbSaveandStay.Enabled = True
        Me.SaveAndReturnMenuItem.Enabled = True
        Me.SaveAndStayMenuItem.Enabled = True
        Me.tsbNextPOGet.Enabled = True
        Me.tsmNextPOGet.Enabled = Me.tsbNextPOGet.Enabled
        qcb1099.Enabled = True
        qcbBatchNumber.Enabled = True
        qcbBatchRefresh.Enabled = True
        qcbDiscountFlag.Enabled = True
        qcbStatus.Enabled = True
        qcbUseTax.Enabled = True
        qcbVendorAddress.Enabled = True
        qdpInvoiceDate.Enabled = True
        EnableDueDateByBatch()

        qtbDescription.Enabled = True
        qtbDiscount.Enabled = True
        qtbPayment.Enabled = True
        qtbRemitName.Enabled = True

        'Set caption
        Me.Text = _FormCaption

        ' Cleared after the controls are set up, so the form starts the mode unmodified.
        ClearDirtyFlag()
    End Sub

#End Region

#Region "Form Initialization and Termination"

    ''' <summary>
    ''' A caller that is a Form becomes _callingForm and owns the shown form; any other caller,
    ''' including Nothing, clears _callingForm. An already visible form is only brought to front,
    ''' and exceptions while showing are ignored.
    ''' </summary>
    Public Sub ShowForm(ByVal caller As Object) Implements IDataForm.ShowForm
        Dim formCaller As System.Windows.Forms.Form
        formCaller = TryCast(caller, System.Windows.Forms.Form)

        Try
            If formCaller IsNot Nothing Then
                _callingForm = formCaller
                If Me.Visible Then
                    Me.BringToFront()
                Else
                    Me.Show(formCaller)
                End If
            Else
                _callingForm = Nothing
                If Me.Visible Then
                    Me.BringToFront()
                Else
                    Me.Show()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub ShowForm(ByVal caller As Object,
                        ByVal mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.ShowForm
        ' Mode is set before the form is shown, but SetFormMode is not called here.
        Me.Mode = mode

        ShowForm(caller)
    End Sub

#End Region

End Class
