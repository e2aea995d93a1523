' Handles the purchase order payments form's toolbar icons, its current account line and balance
' state, opening a payment from the detail grid, and moving between purchase orders. A context
' menu change first runs the Change button's handler if that button is enabled, then goes through
' the grid double-click handler. That handler checks the form mode and the payment's dates, sets
' CurrPOPaymentRecord and CurrBalanceAtChangePoint, and only then opens the maintenance screen.
' Record movement does not load data itself: it moves the selected row in the main form's purchase
' order results grid and asks that control to reload the payment records.
Imports QSSNET.GlobalServerCalls
Imports QSSNET.TELTANORDatabase
Imports QSSNET.QSSNETPOReqLookup
Imports qssnetwcfserviceswrapper
Imports qssnetwcfserviceswrapper.VGCWCFIntegrationServices
Imports TELTANORSystem.TELTANORNetDatabases
Imports CybeLia.GlobalServerCalls
Imports CybeLia.POManager

Partial Public Class frmPOPaymentsX
    Inherits System.Windows.Forms.Form
    Implements IDataForm


#Region "Private Disseminated Globals"

    ''' <summary>
    ''' Shared, so every instance of this form reads and writes the same batch environment through
    ''' CurrBatchEnvironment.
    ''' </summary>
    Private Shared _currBatchEnvironment As BatchEnvironment
    ''' <summary>
    ''' Set by CloseForm(caller) just before the form closes, so close-time code can tell who asked
    ''' for the close.
    ''' </summary>
    Private _closeCaller As Object
    Private _currAccountRecord As AccountRecord
    ''' <summary>
    ''' Only its "dtPOPayments" table is touched here: ClearForm empties that table's rows and keeps
    ''' the table itself.
    ''' </summary>
    Private _dsPOPayments As DataSet

#End Region

#Region "Controls"

#End Region

#Region "Setup Icons"

    ''' <summary>
    ''' Pairs each menu item with its toolbar button and a named icon. Notes is the exception: it
    ''' passes Nothing as the button and hands tsbNotes over as the last argument. The two message
    ''' panel context items get 16-pixel bitmaps instead.
    ''' </summary>
    Private Sub SetupIcons()

        Me.Icon = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoQSSACCOUNTSPAYABLE24")
        SetupMenuAndButtonAuto(Me.ChangeMenuItem, Me.tsbChange, "icoUP24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.InspectMenuItem, Me.tsbInspect, "icoSEARCH224", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.SaveAndReturnMenuItem, Me.tsbSaveandReturn, "icoRETURN24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.SaveAndStayMenuItem, Me.tsbSaveandStay, "icoFLOPPY24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.AddRecordMenuItem, Me.tsbAdd, "icoCREATE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.DeleteRecordMenuItem, Me.tsbDelete, "icoDELETE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.ExitMenuItem, Me.tsbExit, "icoKILLAPP24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.PrintScreenMenuItem, Me.tsbPrintScreen, "icoPRINTSCREEN24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.tsmGridOutput, Me.tsbGridOutput, "icoTABLE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.tsmInstaprint, Me.tsbInstaprint, "icoWRITE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.FirstRecordMenuItem, Me.tsbFirst, "icoFIRST24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.PreviousRecordMenuItem, Me.tsbPrevious, "icoPREVIOUS24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.NextRecordMenuItem, Me.tsbNext, "icoNEXT24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.LastRecordMenuItem, Me.tsbLast, "icoLAST24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.tsmPOQuickViewCurrent, Me.tsbPOQuickViewCurrent, "icoWRITE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.tsmNextPOGet, Me.tsbNextPOGet, "icoBINOCULRGO24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.tsmNextPOQuickView, Me.tsbNextPOQuickView, "icoWRITE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.tsmShowAllPayments, Me.tsbShowAllPayments, "icoWHOLEPAGE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.tsmNotes, Nothing, "icoBOOK24", Nothing, Me.tsbNotes)
        SetupMenuAndButtonAuto(Me.tsmAttachments, Me.tsbAttachments, "icoFOLDER24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.tsmAddInvoice, Me.tsbAddInvoice, "icoADD224", Nothing, Nothing)

        Me.cmsMessagePanel_Clear.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoERASE16").ToBitmap
        Me.cmsMessagePanel_Copy.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoCOPY116").ToBitmap

    End Sub

#End Region

#Region "Current Detail Account Line and Record"

#Region "Modal Data Retrieval Properties"

#Region "Current Record Info"

    Public Property CurrAccountLineNumber() As Integer
        Get
            Return _currAccountLineNumber
        End Get
        Set(ByVal Value As Integer)
            _currAccountLineNumber = Value
        End Set
    End Property

    Public Property CurrAccountRecord() As AccountRecord
        Get
            Return _currAccountRecord
        End Get
        Set(ByVal Value As AccountRecord)
            _currAccountRecord = Value
        End Set
    End Property

    ''' <summary>
    ''' The value is passed through CDec in both directions, so it is held and returned at Decimal
    ''' precision even though the property is typed Double.
    ''' </summary>
    Public Property CurrBalance() As Double
        Get
            Return CDec(_currBalance)
        End Get
        Set(ByVal Value As Double)
            _currBalance = CDec(Value)
        End Set
    End Property

    ''' <summary>
    ''' Filled by the double-click handler just before it opens the maintenance screen. It holds the
    ''' balance that stood before the chosen payment row.
    ''' </summary>
    Public Property CurrBalanceAtChangePoint() As Double
        Get
            Return _currBalanceAtChangePoint
        End Get
        Set(ByVal Value As Double)
            _currBalanceAtChangePoint = Value
        End Set
    End Property

#End Region


#Region "Environments"

    Public Shared Property CurrBatchEnvironment() As BatchEnvironment
        Get
            Return _currBatchEnvironment
        End Get
        Set(ByVal Value As BatchEnvironment)
            _currBatchEnvironment = Value
        End Set
    End Property

#End Region

#End Region

#End Region

#Region "Handle Grid Cell DoubleClick"

    ''' <summary>
    ''' Finds the payment behind the grid row in one of two ways. With the dataset option on, it
    ''' reads the hidden payment tag and calls GetPOPR. Otherwise it uses the row's Tag and records
    ''' the payment's array position in CurrTransactionLineIdx. What follows depends on Mode.
    ''' Exceptions end the handler without any message.
    ''' </summary>
    Private Sub HandleDetailGridCellDoubleClick(ByVal sender As Object, ByVal rowIDX As Integer, ByVal resetAmountsInChangeMode As Boolean)
        Try
            Dim ppr As POPaymentRecord = Nothing
            If _UsePOPaymentsDataset = True Then
                Dim curRow As DataGridViewRow = Me.qgPOPaymentDetail.Rows(rowIDX)

                ' A row with no hidden payment tag has nothing to open, so the handler stops
                ' before GetPOPR is called.
                If curRow.Cells(CInt(PODetailGridCol.HiddenPaymentTag)).Value Is Nothing OrElse curRow.Cells(CInt(PODetailGridCol.HiddenPaymentTag)).Value Is System.DBNull.Value Then
                    Exit Sub
                End If

                Dim idx As String = curRow.Cells(CInt(PODetailGridCol.HiddenPaymentTag)).Value.ToString
                ppr = GetPOPR(idx, Me.CurrTransactionLineIdx)

            Else
                ppr = Me.qgPOPaymentDetail.Rows(rowIDX).Tag
                ' Array.IndexOf uses reference equality here. A Tag that is not in POPayments
                ' would set the index to -1.
                If ppr IsNot Nothing Then Me.CurrTransactionLineIdx = Array.IndexOf(CurrPOPaymentRecords.POPayments, ppr)
            End If


            ' No payment found: Browse mode does nothing, while Add mode opens a blank maintenance
            ' screen with (False, True).
            If ppr Is Nothing Then
                If Me.Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.BROWSE Then
                ElseIf Me.Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.ADD Then
                    ShowPOPaymentMaintenanceScreen(False, True)
                End If
                Exit Sub
            End If


            Select Case Mode
                Case TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.ADD
                    ' In Add mode, only payments whose audit date is still zero can be edited.
                    ' Payments added earlier are refused with a status message.
                    If isZeroDate(ppr.Value.AuditDate) Then
                        CurrPOPaymentRecord = ppr
                        If rowIDX > 0 Then
                            CurrBalanceAtChangePoint = ExtractNumericAmountFromDollarAmount(Me.qgPOPaymentDetail.GetCellValue(PODetailGridCol.Balance, rowIDX - 1))
                        Else
                            CurrBalanceAtChangePoint = ExtractNumericAmountFromDollarAmount(CurrPurchaseOrderRecord._PurchaseOrder.AccountInfo(CurrAccountLineNumber - 1).Amount)
                        End If
                        ' The second argument is True only for the row at RowCount - 3. For
                        ' example, with 10 grid rows only row index 7 passes True.
                        ShowPOPaymentMaintenanceScreen(True, rowIDX = Me.qgPOPaymentDetail.RowCount - 3)

                    Else
                        DisplayStatus("Can't change an already added payment in Add Mode")
                    End If
                Case TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.CHANGE
                    ' Change mode allows editing only payments with no paid date.
                    If isZeroDate(ppr.Value.DatePaid) Then

                        Dim idx As Integer
                        ' The payment's position comes from the colPaymentIndex cell. If that cell
                        ' does not parse as an integer, the C/X/F check is skipped and editing
                        ' goes ahead.
                        Dim paymentIDX As String = Format(qgPOPaymentDetail.Rows(rowIDX).Cells("colPaymentIndex").Value)
                        If Integer.TryParse(paymentIDX, idx) Then
                            If DoesStatusCFXFollowCurrentRow(idx) Then
                                DisplayStatus("Can't change a payment prior to a payment of type C, X, or F")
                                Exit Sub

                            End If
                        End If
                        CurrPOPaymentRecord = ppr
                        If rowIDX > 0 Then
                            CurrBalanceAtChangePoint = ExtractNumericAmountFromDollarAmount(Me.qgPOPaymentDetail.GetCellValue(PODetailGridCol.Balance, rowIDX - 1))
                        Else
                            CurrBalanceAtChangePoint = ExtractNumericAmountFromDollarAmount(CurrPurchaseOrderRecord._PurchaseOrder.AccountInfo(CurrAccountLineNumber - 1).Amount)
                        End If
                        ' Unlike Add mode, which always passes True, Change mode passes on the
                        ' caller's resetAmountsInChangeMode flag.
                        ShowPOPaymentMaintenanceScreen(resetAmountsInChangeMode, rowIDX = Me.qgPOPaymentDetail.RowCount - 3)

                    Else
                        DisplayStatus("Can't change a paid transaction")
                    End If
                Case TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.BROWSE
                    ' Browse mode opens any payment without checking its dates and never asks for
                    ' amounts to be reset.
                    CurrPOPaymentRecord = ppr
                    If rowIDX > 0 Then
                        CurrBalanceAtChangePoint = ExtractNumericAmountFromDollarAmount(Me.qgPOPaymentDetail.GetCellValue(PODetailGridCol.Balance, rowIDX - 1))
                    Else
                        CurrBalanceAtChangePoint = ExtractNumericAmountFromDollarAmount(CurrPurchaseOrderRecord._PurchaseOrder.AccountInfo(CurrAccountLineNumber - 1).Amount)
                    End If
                    ShowPOPaymentMaintenanceScreen(False, rowIDX = Me.qgPOPaymentDetail.RowCount - 3)
            End Select
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Context Menu Selection"

    Private Sub HandleChangeContextMenuClick(ByVal sender As Object, ByVal e As System.EventArgs, ByVal resetAmounts As Boolean)

        If Me.CurrPOPaymentRecords Is Nothing OrElse CurrPOPaymentRecords.POPayments Is Nothing OrElse CurrPOPaymentRecords.POPayments.Length < 0 Then
            Exit Sub
        Else
            Dim dgvr As DataGridViewRow = Nothing

            ' Runs the Change button's handler first when that button is enabled. This happens
            ' before the current row is read and the double-click path runs.
            If Me.tsbChange.Enabled Then
                tsbChange_Click(sender, e)
            End If


            ' If the current row can't be read, the menu action is dropped without a message.
            Try
                dgvr = Me.qgPOPaymentDetail.Rows(Me.qgPOPaymentDetail.GetCurrentRow)
            Catch ex As Exception
                Exit Sub
            End Try

            If dgvr IsNot Nothing Then
                HandleDetailGridCellDoubleClick(sender, dgvr.Index, resetAmounts)
            End If


        End If

    End Sub

#End Region

#Region "Check Status Follow"

    ''' <summary>
    ''' Scans payments from the last one down to curRowIndex + 1 and returns True as soon as a
    ''' status is found in "CXF". For example, with 5 payments and curRowIndex 2, it checks indexes
    ''' 4 and 3. Null entries are skipped, and an exception is treated as False.
    ''' </summary>
    Private Function DoesStatusCFXFollowCurrentRow(ByVal curRowIndex As Integer) As Boolean
        Try
            If CurrPOPaymentRecords Is Nothing OrElse CurrPOPaymentRecords.POPayments Is Nothing Then
                Return False
            Else
                Dim itemLength As Integer = CurrPOPaymentRecords.POPayments.Length - 1

                ' When curRowIndex is already the last index or beyond it, the loop runs zero
                ' times and the function returns False.
                For i As Integer = itemLength To curRowIndex + 1 Step -1
                    Dim currRec As POPaymentRecord = CurrPOPaymentRecords.POPayments(i)

                    If currRec IsNot Nothing Then
                        If "CXF".Contains(currRec.Value.Status) Then

                            Return True
                        End If
                    End If
                Next
            End If
        Catch ex As Exception

        End Try
        Return False
    End Function

#End Region

#Region "Record Movement"

#Region "Handle POPayment GoTo First"

#Region "Handle POPayment GoTo Record"

    ''' <summary>
    ''' One handler serves all eight first, previous, next and last buttons and menu items. The
    ''' direction is worked out from the sender's control name.
    ''' </summary>
    Private Sub GoToRecord(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        tsbFirst.Click, _
        tsbPrevious.Click, _
        tsbNext.Click, _
        tsbLast.Click, _
        FirstRecordMenuItem.Click, _
        PreviousRecordMenuItem.Click, _
        NextRecordMenuItem.Click, _
        LastRecordMenuItem.Click


        Dim curRowIDX As Integer = 0
        Dim nextRowIDX As Integer = 0

        ' Navigation does nothing unless a calling form has been set.
        If CallingForm Is Nothing Then

            Exit Sub
        Else
            Dim btn As String = Nothing
            If sender.GetType Is GetType(ToolStripButton) Then
                btn = CType(sender, ToolStripButton).Name
            Else
                btn = CType(sender, ToolStripMenuItem).Name
            End If
            ' The tests are matched in order, and any name without First, Previous or Next counts
            ' as Last.
            If btn.Contains("First") Then
                btn = "First"
            ElseIf btn.Contains("Previous") Then
                btn = "Previous"
            ElseIf btn.Contains("Next") Then
                btn = "Next"
            Else
                btn = "Last"
            End If


            ' If the results grid can't report its current row, curRowIDX stays 0 and movement is
            ' worked out from the top.
            Try
                curRowIDX = EntryPoint._mainForm.ucPurchaseOrderResults.qgPOResults.GetCurrentRow
            Catch ex As Exception

            End Try

            Dim totalRows As Integer = EntryPoint._mainForm.ucPurchaseOrderResults.qgPOResults.RowCount

            ' Previous on row 0 and Next on the last row both leave nextRowIDX equal to curRowIDX.
            ' For example, Next with 4 rows and current row 3 stays at 3. An empty grid makes Last
            ' yield -1.
            Select Case btn
                Case "First"
                    nextRowIDX = 0
                Case "Previous"
                    If curRowIDX > 0 Then
                        nextRowIDX = curRowIDX - 1
                    End If
                Case "Next"
                    If curRowIDX < totalRows - 1 Then
                        nextRowIDX = curRowIDX + 1
                    Else
                        nextRowIDX = curRowIDX
                    End If
                Case "Last"
                    nextRowIDX = totalRows - 1
            End Select

            ' Staying on the same row skips the reload and leaves the status text untouched.
            If curRowIDX = nextRowIDX Then
                Exit Sub
            Else
                Try
                    DisplayStatus("Getting " & btn.ToLower & " record ...")
                    EntryPoint._mainForm.ucPurchaseOrderResults.qgPOResults.GoToRow(nextRowIDX)
                    ' The reload is requested from the results control after moving its row, so
                    ' the payments shown follow the newly selected purchase order.
                    EntryPoint._mainForm.ucPurchaseOrderResults.GetPaymentRecords()
                Catch ex As Exception

                Finally
                    Try
                        ' Any open wait form is closed whether the move worked or not. Errors from
                        ' the close are ignored.
                        My.Forms.frmWait.Close()
                    Catch ex As Exception

                    End Try
                End Try
                DisplayStatus("")
            End If
        End If

    End Sub 'GoToRecord

#End Region


#Region "Miscellany"
#Region "CLear Dirty Flag"

    Public Sub ClearDirtyFlag() Implements IDataForm.ClearDirtyFlag
        Me.IsDirty = False
    End Sub

#End Region

    ''' <summary>
    ''' Resets the header fields and both grids. The dataset's payment table is emptied too, so rows
    ''' are not left over from the previous purchase order.
    ''' </summary>
    Public Sub ClearForm() Implements IDataForm.ClearForm
        DisplayStatus(Nothing)

        Me.qtbPONumber.Clear()
        Me.qtbFY.Clear()
        Me.qtbDescription.Clear()
        Me.qlPOStatus1.Text = ""
        Me.qlPOStatusNeedsApproval.Visible = False
        Me.UcVendorDisplay1.VendorNumber = ""
        Me.qtbDiscount.Clear()
        Me.qtbReqNumber.Clear()

        qgPOPayments.ClearGrid()
        qgPOPaymentDetail.ClearGrid()
        If _dsPOPayments IsNot Nothing AndAlso _dsPOPayments.Tables("dtPOPayments") IsNot Nothing Then
            _dsPOPayments.Tables("dtPOPayments").Rows.Clear()
        End If


    End Sub

#Region "Close Form"

    Public Sub CloseForm() Implements IDataForm.CloseForm
        Me.Close()
    End Sub

    Public Sub CloseForm(ByVal caller As Object) Implements IDataForm.CloseForm
        Me._closeCaller = caller
        Me.CloseForm()
    End Sub


#End Region

#Region "Last Account Line"

    Public ReadOnly Property LastAccountLine() As Boolean
        Get
            If Me.CurrAccountLineNumber = Me.qgPOPayments.RowCount Then
                Return True
            Else
                Dim done As Boolean = False
                For idx As Integer = Me.CurrAccountLineNumber To Me.qgPOPayments.RowCount - 1
                    If Me.qgPOPayments.Rows(idx).Visible Then
                        done = True
                        Exit For
                    End If
                Next
                If done Then
                    Return False
                Else
                    Return True
                End If
            End If
        End Get
    End Property

#End Region

#End Region

#End Region

#End Region

#Region "Interfaces"

#Region "IDataForm Implementations"

    Property ApplicationWritable() As Boolean
        Get
            Return _ApplicationWritable
        End Get
        Set(ByVal Value As Boolean)
            _ApplicationWritable = Value
        End Set
    End Property
    Property CallingForm() As Windows.Forms.Form
        Get
            Return _callingForm
        End Get
        Set(ByVal Value As System.Windows.Forms.Form)
            _callingForm = Value
        End Set
    End Property
    ''' <summary>
    ''' This form exposes no data object through the interface; it always returns Nothing.
    ''' </summary>
    Public ReadOnly Property CurrDataObject() As Object
        Get
            Return Nothing
        End Get
    End Property


#End Region

#End Region

    ''' <summary>
    ''' Tells callers an audit exists whenever lblAudit is visible, so it is only as current as that
    ''' label.
    ''' </summary>
    Public ReadOnly Property APYAuditExists As Boolean
        Get
            Return Me.lblAudit.Visible
        End Get
    End Property

End Class
