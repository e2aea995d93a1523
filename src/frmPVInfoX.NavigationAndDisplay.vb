Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.EnterpriseCodes
Imports TELTANORSystem.Databases
Imports TELTANORSystem.Interfaces
Imports GlobalServerCalls.Interfaces
Imports TELTANORSystem.EnterpriseParameters
Imports TELTANORSystem.CashOperationCodes
Imports TELTANORSystem.ExpenditureCodes
Imports TELTANORSystem.CommitmentItemCodes
Imports TELTANORSystem.OrganizationCodes
Imports TELTANORSystem.FundCodes
Imports TELTANORSystem.ProjectGrantCodes
Imports TELTANORSystem.VendorCodes
Imports TELTANORSystem.State
Imports TELTANORSystem.BillCodes
Imports TELTANORSystem.DeductionCodes
Imports TELTANORSystem.PaymentTypes
Imports TELTANORSystem.Miscellaneous
Imports TELTANORSystem.Encumbrance
Imports TELTANORSystem.Security
Imports TELTANORSystem.TransactionRegister
Imports TELTANORSystem.CashPayments
Imports TELTANORSystem.BatchCodes
Imports GlobalServerCalls.BatchControl
Imports CybeLia.GlobalServerCalls.BatchRecord
Imports TELTANORSystem.ReceiptRegister
Imports System.Text
Imports TELTANORSystem.GLSerialization
Imports TELTANORSystem.Serialization
Imports System.Reflection
Imports System.ComponentModel
Imports System.Math
Imports GlobalServerCalls.Collections
Imports TELTANORSystem.GLData
Imports GlobalServerCalls.Loader
Imports TELTANORSystem.TELTANOROptions
Imports TELTANORSystem.TELTANORStringFunctions
Imports TELTANORSystem.TELTANORConvert
Imports TELTANORSystem.TELTANORDate
Imports TELTANORSystem.MailInterfaceLib
Imports TELTANORSystem.DataSource
Imports TELTANORSystem.DataView
Imports TELTANORSystem.DiPrefsCode
Imports TELTANORSystem.MessageLog
Imports TELTANORSystem.TELTANORDocumentSupport
Imports TELTANORSystem.AutoFillOptions
Imports TELTANORSystem.Categories

Partial Public Class frmPVInfoX
    Inherits System.Windows.Forms.Form
    Implements IDataForm

    Private Sub GoToRecord(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbFirst.Click, tsbPrevious.Click, tsbNext.Click, tsbLast.Click, FirstRecordMenuItem.Click, PreviousRecordMenuItem.Click, NextRecordMenuItem.Click, LastRecordMenuItem.Click
        If _InGoToRecord = True Then Exit Sub
        Dim whichRecord As String = Nothing
        Dim currentPVRow As Integer = 0
        Dim NewRow As Integer
        Dim numRows As Integer

        'get the name of the control that raised this event
        _InGoToRecord = True
        If sender.GetType() Is GetType(ToolStripButton) Then
            whichRecord = CType(sender, ToolStripButton).Name
        Else
            whichRecord = CType(sender, ToolStripMenuItem).Name
        End If
        'convert the sender's name into a "control type"
        If whichRecord.Contains("First") = True Then
            whichRecord = "First"
        ElseIf whichRecord.Contains("Previous") = True Then
            whichRecord = "Previous"
        ElseIf whichRecord.Contains("Next") = True Then
            whichRecord = "Next"
        Else
            whichRecord = "Last"
        End If

        'which row is currently selected in the result set?
        Try
            currentPVRow = EntryPoint._mainForm.ucPayVoucherResults.qgResults.GetCurrentRow()
        Catch ex As Exception
        End Try
        'how many rows are in the result set?
        numRows = EntryPoint._mainForm.ucPayVoucherResults.qgResults.RowCount
        'what row in the PV result set do we want to go to?
        Select Case whichRecord
            Case "First"
                NewRow = 0
            Case "Previous"
                If currentPVRow > 0 Then
                    'go to the previous row on the payvoucher results tab
                    NewRow = currentPVRow - 1
                Else
                    'we're already on the first row
                    NewRow = 0
                End If
            Case "Next"
                If currentPVRow < numRows - 1 Then
                    'go to the next row on the payvoucher results tab
                    NewRow = currentPVRow + 1
                Else
                    NewRow = numRows - 1
                End If
            Case "Last"
                NewRow = numRows - 1
        End Select


        'stay put if the current mode is Change or New and the user does not confirm leaving it

        If (_mode = DATA_FORM_MODE.CHANGE_MODE) Then
            If Not ConfirmChangeOfMode(_mode, DATA_FORM_MODE.READ_ONLY_MODE) Then
                _InGoToRecord = False
                Exit Sub
            End If

        ElseIf (_mode = DATA_FORM_MODE.ADD_MODE) Then
            If Not ConfirmChangeOfMode(_mode, DATA_FORM_MODE.READ_ONLY_MODE) Then
                _InGoToRecord = False
                Exit Sub
            End If
        End If

        If _mode <> DATA_FORM_MODE.READ_ONLY_MODE Then
            ClearDirtyFlag()
            _mode = DATA_FORM_MODE.READ_ONLY_MODE
            SetFormMode()
        End If

        Try
            With EntryPoint._mainForm.ucPayVoucherResults
                If (NewRow >= 0 AndAlso .qgResults.RowCount > NewRow) Then
                    .qgResults.GoToRow(NewRow)
                    .ShowPVDetail()
                End If
            End With
        Catch ex As Exception
        Finally
            Try
                frmWait.Close()
            Catch ex As Exception
            End Try
        End Try

        _InGoToRecord = False


    End Sub

#Region "Message Panel in Primary (Upper) Status Strip Handling"
    ''' <summary>
    ''' Enables or disables the four (4) default navigation toolbar buttons (First, Prev, Next, Last)
    ''' </summary>
    ''' <param name="enable"></param>
    Private Sub EnableDisableNavigation(ByVal enable As Boolean)
        tsbFirst.Enabled = enable
        tsbPrevious.Enabled = enable
        tsbNext.Enabled = enable
        tsbLast.Enabled = enable
    End Sub

    Private Function GetAuditInfo(ByVal auditDate As Date, _
                                 ByVal auditTime As Integer, _
                                 ByVal auditID As String, _
                                 ByVal batchNumber As String) As String

        Dim sb As New StringBuilder()

        'to refresh the current batch info, which may have changed
        ' since the form was loaded
        GetBatchInfo(batchNumber)
        With sb
            .Append("PV last updated ")
            If Not isZeroDate(auditDate) Then
                .Append(FormatTELTANORDateString(auditDate))
            Else
                .Append("<unknown date>")
            End If
            .Append(" at ")
            .Append(MakeTime(auditTime))
            .Append(" by  ")
            .Append(auditID)
            If Not _currBatchEnvironment.BatchType = TELTANORSystem.BatchCodes.BatchTypes.Neither Then
                .Append(".  [Batch: ")
                .Append(batchNumber)
                .Append("; Status: ")

                Dim status As GlobalServerCalls.BatchRecord.BatchStatus = GlobalServerCalls.BatchRecord.BatchStatus.UNKNOWN
                Try

                    status = _currBatch.Status
                Catch ex As Exception

                End Try
                .Append(status.ToString())
                .Append("]")

            End If

            If IsPVHeld(CurrPVRecord) Then
                .Append(" <PV Held>")
            End If

            DisplayExtraInfo(HoldFlag:=CurrPVRecord.HeaderRecord.Value.AphdHoldFlag)

        End With

        Return sb.ToString()

    End Function

    ''' <summary>
    ''' Sets up the status strips of the form
    ''' i) current form mode
    ''' ii) message display panel
    ''' iii) empty, fixed width, anchored right panel for the Changed panel
    ''' </summary>
    ''' <remarks>taken from  ApplyUpperStatusStripFormat proc of frmdatasource</remarks>
    Private Sub SetUpStatusStrips()
        If (_SSManager Is Nothing) Then
            _SSManager = New TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager(Me)
        End If
        _SSManager.SetUpStatusStrips(True, True, True, True, True, True, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.DYNAMIC, _mode)
        _SSManager.DataAccessModePanel.TextAlign = ContentAlignment.TopLeft
        'next 2 lines allow the display style to be switched to button later
        _SSManager.DataAccessModePanel.Enabled = True
        _SSManager.DataAccessModePanel.Visible = True
        StatusStrip1.Dock = DockStyle.Top
        SplitContainer1.Top = _SSManager.UpperStatusStrip.Top + _SSManager.UpperStatusStrip.Height
        SplitContainer1.Height = _SSManager.LowerStatusStrip.Top - SplitContainer1.Top

        If _IsOverrideMode AndAlso Mode <> TELTANOREnumerations.DATA_FORM_MODE.READ_ONLY_MODE Then
            DisplayMode(Mode, " - Override Mode")
        Else
            DisplayMode(Mode)
        End If

        'Add an 3rd Panel to the Upper Status Strip with the appropriate required characteristics
        Dim ts1 As ToolStripLabel = CType(_SSManager.UpperStatusStrip.Items.Add(""), ToolStripLabel)
        ts1.Anchor = AnchorStyles.Right
        ts1.AutoSize = False
        ts1.AutoToolTip = False
        ts1.DisplayStyle = ToolStripItemDisplayStyle.Text
        ts1.DoubleClickEnabled = False
        ts1.Name = "tsiDirty"
        ts1.ToolTipText = "Shows whether a change has been made on the form"
        ts1.Visible = True
        ts1.Width = 20

        'Add handlers for handling clicks over the message panel
        AddMessagePanelHandlers()

    End Sub

    Private Sub AddMessagePanelHandlers()
        Try
            AddHandler _SSManager.MessagePanel.Click, AddressOf MessagePanel_Click
            AddHandler _SSManager.MessagePanel.MouseUp, AddressOf MessagePanel_MouseUp
        Catch ex As Exception

        End Try
    End Sub

    Private Sub MessagePanel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim msgStr As String = _SSManager.getStatusMessage()
            If msgStr = "" Then Exit Sub
            MessageBox.Show(Replace(msgStr, ".  ", vbCrLf), "Status Message (Press Ctrl+C to Copy)", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub MessagePanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                'e.Location is relative to the message panel; offset it by the panel's bounds to get the location on the strip that holds it
                cmsMessagePanel.Show(_SSManager.MessagePanel.Owner, New Point(e.X + _SSManager.MessagePanel.Bounds.X, e.Y + _SSManager.MessagePanel.Bounds.Y))
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ContextMenuStrip_MessagePanel_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsMessagePanel.Opening
        Try
            If _SSManager Is Nothing Then
                cmsMessagePanel_Clear.Enabled = False
                cmsMessagePanel_Copy.Enabled = False
            ElseIf _SSManager.getStatusMessage() = "" Then
                cmsMessagePanel_Clear.Enabled = False
                cmsMessagePanel_Copy.Enabled = False
            Else
                cmsMessagePanel_Clear.Enabled = True
                cmsMessagePanel_Copy.Enabled = True
            End If
        Catch ex As Exception

        End Try
    End Sub


    Private Sub cmsMessagePanel_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsMessagePanel_Clear.Click
        Try
            If _SSManager Is Nothing Then Exit Sub
            _SSManager.clearStatusMessage()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmsMessagePanel_Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsMessagePanel_Copy.Click
        Try
            If _SSManager Is Nothing Then Exit Sub
            Dim msgStr As String = _SSManager.getStatusMessage()
            If msgStr = "" Then Exit Sub
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(msgStr)

        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "IDataForm Members"

    ''' <summary>
    ''' Sets the form icon and the icons of the menu items and toolbar buttons
    ''' </summary>
    ''' <remarks>Uses the SetupMenuAndButtonAuto helper subroutine</remarks>
    Private Sub SetupIcons()
        Icon = TELTANORGlobal.GetTELTANORIcon("icoQSSACCOUNTSPAYABLE24")

        ' Use autowiring code
        SetupMenuAndButtonAuto(tsmAdd, tsbAdd, "icoCREATE24")

        ' Use autowiring code
        SetupMenuAndButtonAuto(ChangeMenuItem, tsbChange, "icoUP24")

        ' Use autowiring code
        SetupMenuAndButtonAuto(InspectMenuItem, tsbInspect, "icoSEARCH224")
        ' Use autowiring code
        SetupMenuAndButtonAuto(SaveAndReturnMenuItem, tsbSaveandReturn, "icoRETURN24")
        ' Use autowiring code
        SetupMenuAndButtonAuto(SaveAndStayMenuItem, tsbSaveandStay, "icoFLOPPY24")
        ' Use autowiring code
        SetupMenuAndButtonAuto(DeleteRecordMenuItem, tsbDelete, "icoDELETE24")
        ' Use autowiring code
        SetupMenuAndButtonAuto(ExitMenuItem, tsbExit, "icoKILLAPP24")

        ' Use autowiring code
        SetupMenuAndButtonAuto(PrintScreenMenuItem, tsbPrintScreen, "icoPRINTSCREEN24")
        ' Use autowiring code
        SetupMenuAndButtonAuto(tsmGridOutput, tsbGridOutput, "icoTABLE24")


        ' Use autowiring code
        SetupMenuAndButtonAuto(tsmInstaprint, tsbInstaprint, "icoWRITE24")

        ' Use autowiring code
        SetupMenuAndButtonAuto(FirstRecordMenuItem, tsbFirst, "icoFIRST24")
        'Use autowiring code
        SetupMenuAndButtonAuto(PreviousRecordMenuItem, tsbPrevious, "icoPREVIOUS24")
        'Use autowiring code
        SetupMenuAndButtonAuto(NextRecordMenuItem, tsbNext, "icoNEXT24")
        'Use autowiring code
        SetupMenuAndButtonAuto(LastRecordMenuItem, tsbLast, "icoLAST24")

        ' Use autowiring code
        SetupMenuAndButtonAuto(tsmImport, tsbImport, "icoQUICKADD24")

        ' Use autowiring code
        SetupMenuAndButtonAuto(tsmExport, tsbExport, "icoFLOPPYGRIDNAVRIGHT224")

        ' Use autowiring code
        SetupMenuAndButtonAuto(tsmOpenExportFolder, tsbOpenExportFolder, "icoFOLDER_FOLDER_24")

        ' Use autowiring code
        SetupMenuAndButtonAuto(tsmAttachments, tsbAttachments, "icoFOLDER24")

        tsbDeleteRow.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoDELETE24").ToBitmap(), System.Drawing.Image)
        tsbAddRow.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoADDROW24").ToBitmap(), System.Drawing.Image)
        tsbStopVendorLookup.ToolTipText = "Stop Vendor Lookup"
        tsbStopVendorLookup.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoALARM24").ToBitmap(), System.Drawing.Image)
        tsbStopAccountLookup.ToolTipText = "Stop Account Lookup"
        tsbStopAccountLookup.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoALARM24").ToBitmap(), System.Drawing.Image)
        qcbBatchRefresh.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoREFRESH16").ToBitmap(), System.Drawing.Image)
        cmsMessagePanel_Clear.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoERASE16").ToBitmap(), System.Drawing.Image)
        cmsMessagePanel_Copy.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoCOPY116").ToBitmap(), System.Drawing.Image)
        tsmImport.Enabled = If(_mode = DATA_FORM_MODE.READ_ONLY_MODE, False, True)
        tsbImport.Enabled = If(_mode = DATA_FORM_MODE.READ_ONLY_MODE, False, True)

        tsmImport.Visible = True
        tsbImport.Visible = True
        ToolStripSeparator1.Visible = True
        tsSeparator.Visible = True

    End Sub

    ''' <summary>
    ''' Sets the mIsDirty flag to false so that the form can be closed without a warning;
    ''' Also used to clear the current change with or without a save
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearDirtyFlag() Implements IDataForm.ClearDirtyFlag

        _isDirty = False

        If _SSManager IsNot Nothing AndAlso _SSManager.UpperStatusStrip.Items.ContainsKey("tsiDirty") Then
            _SSManager.UpperStatusStrip.Items("tsiDirty").Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Clears the form or the main elements onto the form so it can be reused maybe for a new item
    ''' </summary>
    Public Overloads Sub ClearForm() Implements IDataForm.ClearForm

        DisplayStatus(Nothing)

        qtbPayvoucher.Clear()
        VendorNumber = "" 'closes the vendor info too !
        qdpPaymentDue.ClearDate()
        qtbDiscount.Clear()

        'need to check the static variable set in frmPrefsAP to find out if the
        'description and invoice date should be cleared

        If Not _PrefReuseInvoiceDescription Then
            qtbDescription.Clear()
        End If

        If Not _PrefReuseInvoiceDate Then
            qdpInvoiceDate.ClearDate()
        End If

        If Not _PrefReuseBatch Then
            qcbBatchNumber.SelectedIndex = -1
        End If

        qcbLocalUse.SelectedIndex = -1

        txtTotalPayment.Clear()
        txtTotalNetPayment.Clear()
        txtTotalUseTax.Clear()

        qgPV.ClearGrid()
        If qgPV.Columns.Count > 0 AndAlso qgPV.RowCount <= 0 Then
            qgPV.AddRow()
            qgPV(COLN_Description, qgPV.RowCount - 1).ToolTipText = "This is the old description column."
            qgPV(COLN_Description2, qgPV.RowCount - 1).ToolTipText = "This is the new description column."
        End If
        UcVendorDisplay1.ShowWarningColor = False


        qtbDescription.BackColor = Color.White

        qtbFY.Clear()

    End Sub

    Public Overloads Sub CloseForm() Implements IDataForm.CloseForm
        Me.Close()
    End Sub

    Public Overloads Sub CloseForm(ByVal caller As Object) Implements IDataForm.CloseForm
        _closeCaller = caller
        CloseForm()
    End Sub

    ''' <summary>
    ''' Public property for the mApplicationWritable flag
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ApplicationWritable() As Boolean
        Get
            Return _ApplicationWritable
        End Get
        Set(ByVal value As Boolean)
            _ApplicationWritable = value
        End Set
    End Property

    ''' <summary>
    ''' public boolean property that says whether the option for autonumbering is set
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AutonumberOn() As Boolean
        Get
            Return _AutonumberOn
        End Get
        Set(ByVal value As Boolean)
            _AutonumberOn = value
        End Set
    End Property

    ''' <summary>
    ''' Tracks whether a form was called by another form or not
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>mCallingForm holds the identity of the calling form (so that it can be reopened).  The default is Nothing</remarks>
    Public Property CallingForm() As System.Windows.Forms.Form
        Get
            Return _callingForm
        End Get
        Set(ByVal value As System.Windows.Forms.Form)
            _callingForm = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the current object (CurrPVRecord) used to manage data
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ReadOnly Property CurrDataObject() As Object
        Get
            Return CurrPVRecord
        End Get
    End Property


    ''' <summary>
    ''' Deletes the currently displayed record
    ''' </summary>
    ''' <remarks>For example, a voucher</remarks>
    Public Function DeleteData() As Boolean Implements IDataForm.DeleteData
        Dim DelPVReply As PVManager.DeletePVRecordResult

        Dim msg As String
        If MsgBox("Are you sure you want to delete this Pay Voucher?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.No Then Return False

        If CurrPVRecord Is Nothing Then
            DisplayStatus("No records to delete")
            Return False
        End If

        If CurrPVRecord.HeaderRecord Is Nothing Then
            DisplayStatus("Header record missing")
            Return False
        End If

        If Not isZeroDate(CurrPVRecord.HeaderRecord.Value.AphdDatePaid) Then
            msg = "Cannot delete PV #" & CurrPVRecord.HeaderRecord.Value.AphdNo & _
                  ".  It was paid on " & CurrPVRecord.HeaderRecord.Value.AphdDatePaid.ToShortDateString
            DisplayStatus(msg)
            MessageBox.Show(msg, "DeleteData PV", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
            Return False
        End If

        DelPVReply = PVManager.DeletePVRecord(TELTANORClass.UserDiNo, TELTANORClass.UserYear, CurrPVRecord.HeaderRecord.Value.AphdNo)
        If DelPVReply Is Nothing Then
            DisplayStatus("Error Deleting 'PV' Record")
            Return False
        End If

        Dim deleted As Boolean = Not DelPVReply.HasErrorOccurred
        If deleted Then
            MsgBox("PV #" & CurrPVRecord.HeaderRecord.Value.AphdNo & " deleted successfully", MsgBoxStyle.Information, "PV record deleted")
        Else
            DisplayStatus(DelPVReply.ToString())
        End If

        Return deleted

    End Function


    ''' <summary>
    ''' Deletes the currently displayed record with a parameter that is not used
    ''' </summary>
    ''' <remarks>Also closes the form once the work is done if the delete succeeded</remarks>
    Public Function DeleteData(ByVal data As Object) As Boolean Implements IDataForm.DeleteData
        Dim deleted As Boolean = DeleteData()
        If deleted Then Close()
        Return deleted

    End Function

    ''' <summary>
    ''' Manages the task of getting the data fields on the form populated with the
    ''' information to be displayed
    ''' </summary>
    Public Sub DisplayData() Implements IDataForm.DisplayData

        _displayingData = True
        tsbAdd.Enabled = False
        frmWait.WaitMessage = "Retrieving PV information..."
        Try
            If Not frmWait.Visible Then frmWait.Show()
        Catch ex As Exception
        End Try


        Try
        DisplayPVRecord()

        Try
            frmWait.Close()
        Catch ex As Exception

        End Try

        Finally
        _displayingData = False
        End Try

    End Sub

    ''' <summary>
    ''' Displays the data; the parameter is not used
    ''' </summary>
    ''' <param name="data">not used</param>
    Public Sub DisplayData(ByVal data As Object) Implements IDataForm.DisplayData

        DisplayData()

    End Sub

    ''' <summary>
    ''' Sets the form mode from the explicit mode parameter, then displays the data
    ''' </summary>
    ''' <param name="data"></param>
    ''' <param name="mode"></param>
    Public Sub DisplayData(ByVal data As Object, ByVal mode As DATA_FORM_MODE) Implements IDataForm.DisplayData
        Me.Mode = mode
        DisplayData()
    End Sub

    ''' <summary>
    ''' Displays a status message in the main control of the form
    ''' </summary>
    ''' <param name="msg">a String message value</param>
    Public Sub DisplayStatus(ByVal msg As String) Implements IDataForm.DisplayStatus
        If Trim$(msg) <> "" Then
            AddDisplayedMessage("Pay Voucher", msg)
        End If

        If _SSManager IsNot Nothing Then
            Try
                _SSManager.setStatusMessage(Replace(msg, vbCrLf, "  "))
            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Shows an Audit Info message containing date, time and user id
    ''' </summary>
    Public Sub DisplayAuditInfo()
        Try
            Dim msg As String = ""
            With CurrPVRecord.HeaderRecord.Value
                msg = FormatAuditInfo("PV", .AphdAuditDate, .AphdAuditTime, .AphdAuditId, .AphdBatch.ToString(), .AphdXDdStatus, HPYesNoToBoolean(.AphdHoldFlag))
            End With
            lblAuditInfo.Text = msg

        Catch ex As Exception
        End Try

    End Sub

    Public Sub DisplayExtraInfo(Optional taxid As String = "not supplied", Optional WrNo As String = "not supplied", Optional DatePaid As String = "not supplied", Optional HoldFlag As String = "not supplied")
        Try

            If taxid <> "not supplied" Then tsslTaxID.Text = taxid
            If WrNo <> "not supplied" Then tsslWarrantNo.Text = WrNo
            If DatePaid <> "not supplied" Then tsslDatePaid.Text = DatePaid
            If HoldFlag <> "not supplied" Then tsslHoldFlag.Visible = HPYesNoToBoolean(HoldFlag)

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Implements the DisplayMode method to show the mode text in the data access mode panel
    ''' </summary>
    ''' <param name="theMode"></param>
    ''' <param name="extraMessage">an optional message to be appended to the mode</param>
    Private Sub DisplayMode(ByVal theMode As DATA_FORM_MODE, Optional ByVal extraMessage As String = "") Implements IDataForm.DisplayMode

        If _SSManager Is Nothing Then
            Try

                SetUpStatusStrips()
            Catch

            End Try
        End If

        Try

            _SSManager.DataAccessModePanel.Visible = True
            _SSManager.DataAccessModePanel.Text = ModeString(theMode) & extraMessage

        Catch


        End Try

    End Sub

#End Region

End Class
