' Shows the EM payment lines of one payables record in the grid qgPV and carries them through the
' IDataForm actions of display, delete, save and mode switching. Setting Mode runs SetFormMode,
' which enables toolbar and menu items by mode, user security and writability, then updates the
' status strip. SaveData sends CurrEMPaymentRecords to PCL020Manager as an add or a change
' depending on Mode. When the server reports an overdrawn account, SaveData can retry after the
' override password is entered. DeleteData removes only the last grid line, and only after batch,
' paid and hold checks pass. The save handlers share the _SaveEnabled and _SaveInProgress flags,
' which mouse-up and key-up rearm, so that repeated clicks cannot start overlapping saves.
Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.QSSNETControls
Imports System.Text
Imports TELTANORSystem.Databases
Imports TELTANORSystem.QSSNETControls.Classes
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATABASES
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.TELTANORNetPopups
Imports TELTANORSystem.Imaging

Partial Public Class frmPCL020Info
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region "Properties"

    ''' <summary>
    ''' Snapshot of the payment set, refreshed from CurrEMPaymentRecords.Clone() after each
    ''' successful add, change or delete in this form; any failure in that clone is ignored and the
    ''' old snapshot stays.
    ''' </summary>
    Public Property ClonedEMPaymentRecords As PCL020Manager.EMPaymentRecords
        Get
            Return _clonedEMPaymentRecords
        End Get
        Set(ByVal value As PCL020Manager.EMPaymentRecords)
            _clonedEMPaymentRecords = value
        End Set
    End Property
    Public Property CurrAccountRecord As GlobalServerCalls.AccountRecord
        Get
            Return _currAccountRecord
        End Get
        Set(ByVal value As GlobalServerCalls.AccountRecord)
            _currAccountRecord = value
        End Set
    End Property

    Public Property CurrBalance As Double
        Get
            Return _currBalance
        End Get
        Set(ByVal value As Double)
            _currBalance = value
        End Set
    End Property

    Public Property CurrBatch As GlobalServerCalls.BatchRecord
        Get
            Return _currBatch
        End Get
        Set(ByVal value As GlobalServerCalls.BatchRecord)
            _currBatch = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the current batch environment to which the current record is attached.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Property CurrBatchEnvironment() As GlobalServerCalls.BatchEnvironment
        Get
            ' Because the property is Shared, every instance of this form reads the same
            ' environment; DeleteData uses its BatchType to decide which batch control checks
            ' apply.
            Return _currBatchEnvironment
        End Get
        Set(ByVal value As GlobalServerCalls.BatchEnvironment)
            _currBatchEnvironment = value
        End Set
    End Property

    Public Property CurrFY As String
        Get
            Return _currFY
        End Get
        Set(ByVal value As String)
            _currFY = value
        End Set
    End Property

    Public ReadOnly Property ApplicationWritable() As Boolean
        Get
            Return _ApplicationWritable
        End Get
    End Property

    Public ReadOnly Property CallingForm As Form
        Get
            Return _callingForm
        End Get
    End Property

    Friend Property CurrPayablesRecord As PCL010Manager.PayablesDetail
        Get
            Return _currPayablesRecord
        End Get
        Set(ByVal value As PCL010Manager.PayablesDetail)
            _currPayablesRecord = value
        End Set
    End Property

    Public Property CurrEMPaymentRecords As PCL020Manager.EMPaymentRecords
        Get
            Return _currEMPaymentRecords
        End Get
        Set(ByVal value As PCL020Manager.EMPaymentRecords)
            _currEMPaymentRecords = value
        End Set
    End Property

    Public Property CurrEMPaymentRecord As PCL020Manager.EMPaymentRecord
        Get
            Return _currEMPaymentRecord
        End Get
        Set(ByVal value As PCL020Manager.EMPaymentRecord)
            _currEMPaymentRecord = value
        End Set
    End Property

    Public Property CurrTransactionLineIdx As Integer
        Get
            Return _currTransactionLineIdx
        End Get
        Set(ByVal value As Integer)
            _currTransactionLineIdx = value
        End Set
    End Property

    Friend Property CurrVendorAddtlAddresses As System.Collections.Generic.SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord)
        Get
            ' Reads come from the vendor display control, while writes go only to the backing
            ' field _currVendorAddtlAddresses.
            Return UcVendorDisplay1.CurrVendorAddtlAddresses
        End Get
        Set(ByVal value As System.Collections.Generic.SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord))
            _currVendorAddtlAddresses = value
        End Set
    End Property

    Friend Property CurrVendorRecord As GlobalServerCalls.VendorRecord
        Get
            Return UcVendorDisplay1.CurrVendorRecord
        End Get
        Set(ByVal value As GlobalServerCalls.VendorRecord)
            ' The record itself is not stored; only its vendor number is passed to
            ' UcVendorDisplay1, and the getter reads the record back from that control. Nothing,
            ' or a record whose No is Nothing, clears the number to "".
            If value Is Nothing OrElse value.Value.No Is Nothing Then
                UcVendorDisplay1.VendorNumber = ""
            Else
                UcVendorDisplay1.VendorNumber = value.Value.No
            End If
        End Set
    End Property

    Friend Property HatchColor() As System.Drawing.Color
        Get
            Return _hatchColor
        End Get
        Set(ByVal value As Color)
            _hatchColor = value
        End Set
    End Property

    Friend ReadOnly Property ID As String
        Get
            ' Combines the form's Name with the text ModeString gives for the current Mode,
            ' separated by a dot.
            Return Name & "." & ModeString(Mode)
        End Get
    End Property

    ''' <summary>
    ''' Holds a Boolean value that determines whether the data object has been changed or not
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property IsDirty As Boolean
        Get
            Return _isDirty
        End Get
        Set(ByVal value As Boolean)
            ' Setting True raises DataObjectChanged, and setting False resets the message panel
            ' color. SetDirtyFlag and SetFormMode write _isDirty directly and so skip both
            ' effects.
            _isDirty = value
            If value Then
                RaiseEvent DataObjectChanged(Me, EventArgs.Empty)
            Else
                SetMessagePanelColor(_SSManager, False)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds a Boolean value as to whether or not the override password is in effect
    ''' </summary>
    Public ReadOnly Property IsOverrideMode As Boolean
        Get
            ' SaveData passes this flag to the add and change calls and checks it again after
            ' clicking OverridePWMenuItem to decide whether to retry the save.
            Return _IsOverrideMode
        End Get
    End Property

    Public Property LastFY As String
        Get
            Return _lastFY
        End Get
        Set(ByVal value As String)
            _lastFY = value
        End Set
    End Property

    ''' <summary>
    ''' Property. Holds the mode of the data access (Display, Add, or Change)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property Mode() As DATA_FORM_MODE
        Get
            Return _mode
        End Get
        Set(ByVal value As DATA_FORM_MODE)
            ' The field is stored before SetFormMode runs because SetFormMode reads Mode; an open
            ' change form is then kept in the same mode.
            _mode = value
            SetFormMode()
            If _ChangeFormShowing Then _frmChangePCL020.Mode = _mode
        End Set
    End Property

    Friend ReadOnly Property CurrDataObject() As Object
        Get
            ' Returns the payables header record, not the EM payment set shown in the grid.
            Return _currPayablesRecord
        End Get
    End Property

    Public ReadOnly Property NodeWritable() As Boolean
        Get
            Return _NodeWritable
        End Get
    End Property

    Public Property VendorAddress() As String
        Get
            Return UcVendorDisplay1.VendorAddress
        End Get
        Set(ByVal value As String)
            UcVendorDisplay1.VendorAddress = value
        End Set
    End Property
    Public Property VendorNumber() As String
        Get
            Return UcVendorDisplay1.VendorNumber
        End Get
        Set(ByVal value As String)
            UcVendorDisplay1.VendorNumber = value
        End Set
    End Property

#End Region

#Region "IDataForm"

    Public Function DeleteData() As Boolean Implements IDataForm.DeleteData
        ' An empty grid has nothing to delete; the method returns False and the server is not
        ' called.
        If qgPV.RowCount <= 0 Then
            DisplayStatus("No payment line to delete")
            Return False
        End If
        ' Only the final line may be deleted. For example, with 5 rows, current index 4 passes and
        ' index 3 is refused.
        If qgPV.GetCurrentRow() < qgPV.RowCount - 1 Then
            DisplayStatus("Only the last payment line can be deleted")
            Return False
        End If

        ' Moves to the last row so that CurrentRow is the line being deleted.
        qgPV.GoToRow(qgPV.RowCount - 1)

        Dim theRow As DataGridViewRow = qgPV.CurrentRow
        If theRow Is Nothing Then
            DisplayStatus("No payment line to delete")
            Return False
        End If
        ' Each refusal path below restores this color, undoing the red highlight that marks the
        ' row under question.
        Dim existingBackColor As Color = theRow.DefaultCellStyle.BackColor


        'change the color of the row to red to flash it
        theRow.DefaultCellStyle.BackColor = Color.Red
        'then ask if this is the Right payment
        Dim msg As String = "Status: "
        Dim pymtStatus As String = ""
        Dim pymtActionName As String = ""

        ' Builds the confirmation text from the row's cells. If any cell value is Nothing,
        ' ToString throws and the details are dropped, leaving only the question.
        Try
            pymtStatus = theRow.Cells(colStatus.Index).Value.ToString()
            pymtActionName = GetPaymentActionName(pymtStatus)
            ' When GetPaymentActionName finds no name for the status, the status is shown alone.
            If pymtActionName = "" Then
                msg += pymtStatus & vbCrLf
            Else
                msg += pymtStatus & " - " & pymtActionName & vbCrLf
            End If

            msg += "Date: "
            msg += theRow.Cells(colDate.Index).Value.ToString & vbCrLf
            msg += "Desc: "
            msg += theRow.Cells(colInvoiceDesc.Index).Value.ToString & vbCrLf
            msg += "Payment: "
            msg += theRow.Cells(colPayment.Index).Value.ToString & vbCrLf
            msg += "Liquidate: "
            msg += theRow.Cells(colLiq.Index).Value.ToString & vbCrLf

            msg += vbCrLf
        Catch ex As Exception
            msg = ""
        End Try
        msg += "Are you sure you want to delete this payment line?"
        ' Answering No restores the row color and cancels; answering Yes goes on to the record
        ' checks.
        If MsgBox(msg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm delete") = MsgBoxResult.No Then
            theRow.DefaultCellStyle.BackColor = existingBackColor
            Return False
        End If

        ' The grid row's Tag carries its EMPaymentRecord; if the Tag holds something else, TryCast
        ' yields Nothing and the delete is refused.
        Dim prevPayment As PCL020Manager.EMPaymentRecord = TryCast(theRow.Tag, PCL020Manager.EMPaymentRecord)

        If prevPayment Is Nothing Then
            DisplayStatus("No payment line to delete")
            theRow.DefaultCellStyle.BackColor = existingBackColor
            Return False
        End If

        ' Batches numbered above 8999 can be deleted from only by users whose super_user_flag is
        ' "Y". For example, batch 9000 is refused for other users, while batch 8999 passes this
        ' check.
        If prevPayment.Value.Batch > 8999 AndAlso _BCUPDTUserSec.super_user_flag <> "Y" Then
            DisplayStatus("Can't delete from a batch over 8999")
            theRow.DefaultCellStyle.BackColor = existingBackColor
            Return False
        End If
        ' Only unpaid lines, whose DatePaid is a zero date, may be deleted.
        If Not (isZeroDate(prevPayment.Value.DatePaid)) Then
            DisplayStatus("Can't delete a paid transaction")
            theRow.DefaultCellStyle.BackColor = existingBackColor
            Return False
        End If
        If prevPayment.Value.Hold = "Y" Then
            DisplayStatus("Can't delete a held transaction")
            theRow.DefaultCellStyle.BackColor = existingBackColor
            Return False
        End If

        ' Batch control checks run only when the environment has a non-zero batch type. The batch
        ' record is fetched by district, the current fiscal year and the payment's batch number as
        ' text.
        If CurrBatchEnvironment.BatchType <> 0 Then
            'get the current batch record for the record being deleted
            Dim theBatch As GlobalServerCalls.BatchRecord = _
                GlobalServerCalls.GetBatchRecord(EntryPoint._MySocketProxy, New GlobalServerCalls.GetBatchRecordParms( _
                                                    TELTANORClass.UserDiNo, CurrFY, prevPayment.Value.Batch.ToString))
            If theBatch Is Nothing Then
                DisplayStatus("Can't delete.  Batch control record not found")
                theRow.DefaultCellStyle.BackColor = existingBackColor
                Return False
            End If

            ' A Standard environment requires the batch to be OPEN. A StandardRevolving
            ' environment accepts either a revolving batch or an open one, so only a closed
            ' non-revolving batch is refused.
            If CurrBatchEnvironment.BatchType = GlobalServerCalls.BatchEnvironment.BatchTypes.Standard Then
                If theBatch.Status <> GlobalServerCalls.BatchRecord.BatchStatus.OPEN Then
                    DisplayStatus("Can't delete from a batch that is not open")
                    theRow.DefaultCellStyle.BackColor = existingBackColor
                    Return False
                End If
            ElseIf CurrBatchEnvironment.BatchType = GlobalServerCalls.BatchEnvironment.BatchTypes.StandardRevolving Then
                If theBatch.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.StandardRevolving AndAlso
                        theBatch.Status <> GlobalServerCalls.BatchRecord.BatchStatus.OPEN Then
                    DisplayStatus("Can't delete from a batch that is not open or revolving")
                    theRow.DefaultCellStyle.BackColor = existingBackColor
                    Return False
                End If
            End If



            ' For kind "X" batches under date control, the payment's trimmed, upper-cased due-date
            ' status must be blank, "T" or "R"; any other status is refused and shown with its
            ' description from APPTCDInfo.
            If theBatch.Value.Kind = "X" AndAlso theBatch.Value.XDateCtl = "Y" Then
                Dim ddStatus As String = Trim(prevPayment.Value.XDdStatus).ToUpper
                If ddStatus <> "" AndAlso ddStatus <> "T" AndAlso ddStatus <> "R" Then
                    Dim ddStatusDesc As String = APPTCDInfo.DueDateStatusDesc(Trim(prevPayment.Value.XDdStatus).ToUpper)
                    DisplayStatus("Can't delete this payment because the 'X' batch status is " & _
                                  ddStatusDesc)
                    theRow.DefaultCellStyle.BackColor = existingBackColor
                    Return False
                End If
            End If

        End If

        ' The delete request is a clone of the current set whose payment list is narrowed to the
        ' single record taken from the row.
        Dim deleteRecords As PCL020Manager.EMPaymentRecords = CType(CurrEMPaymentRecords.Clone(), PCL020Manager.EMPaymentRecords)

        deleteRecords.EMPayments = New PCL020Manager.EMPaymentRecord() {prevPayment}

        Dim dr As PCL020Manager.DeleteEMRecordResult = PCL020Manager.DeleteEMRecord(TELTANORClass.UserDiNo, deleteRecords)

        If dr.IsSuccessful Then
            ' On success the grid row is removed and ReDim Preserve to Length - 2 drops the final
            ' array element, so 4 payments become indices 0 to 2, matching the removal of the last
            ' grid line.
            qgPV.Rows.Remove(theRow)
            ReDim Preserve CurrEMPaymentRecords.EMPayments(CurrEMPaymentRecords.EMPayments.Length - 2)
            Try
                ClonedEMPaymentRecords = TryCast(CurrEMPaymentRecords.Clone(), PCL020Manager.EMPaymentRecords)
            Catch ex As Exception

            End Try

            DisplayStatus(dr.ToString)
        Else
            Dim errStr As New StringBuilder
            With errStr
                .AppendLine("The following errors occurred: ")
                .AppendLine(dr.ToString)
                ' An overdrawn-account error also gets a hint about the override password; this
                ' method does not retry.
                If dr.ToString.ToUpper.Contains("ACCOUNT OVERDRAWN") Then
                    .AppendLine(vbCrLf & vbCrLf & "To authorize this transaction, use the override password for your district.  ")

                End If
            End With
            MsgBox(errStr.ToString, MsgBoxStyle.Critical, "Error deleting EM data")
            theRow.DefaultCellStyle.BackColor = existingBackColor
        End If

        ' True only when the server reported success; every refusal above returns False before any
        ' server call.
        Return dr.IsSuccessful

    End Function

    Public Function DeleteData(ByVal data As Object) As Boolean Implements IDataForm.DeleteData
        ' The argument is ignored; the delete always targets the last grid line.
        Return DeleteData()
    End Function

    ''' <summary>
    ''' Displays the data in the object
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DisplayData() Implements IDataForm.DisplayData
        ' Redraws the payables header and then the payment lines; _CurrentRow is the row SaveData
        ' asks to have reselected, or -1 for none.
        DisplayPayablesRecord()
        DisplayEMRecords(_CurrentRow)
    End Sub

    ''' <summary>
    ''' Displays the data in the input object
    ''' </summary>
    ''' <param name="data">an object containing the data to be displayed</param>
    ''' <remarks></remarks>
    Public Sub DisplayData(ByVal data As Object) Implements IDataForm.DisplayData
        DisplayData()
    End Sub

    Public Sub DisplayData(ByVal data As Object, mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.DisplayData
        ' Setting Mode first runs SetFormMode, so the controls match the new mode before the data
        ' is drawn.
        Me.Mode = mode
        DisplayData()
    End Sub

    Public Sub DisplayStatus(ByVal msg As String, ByVal DisplayOnEntryFormAlso As Boolean)
        DisplayStatus(msg)
        ' The message is also sent to the change form only when asked and that form is open;
        ' errors there are ignored.
        If DisplayOnEntryFormAlso AndAlso _ChangeFormShowing Then
            Try
                _frmChangePCL020.DisplayStatus(msg)
            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Displays the message in the status bar
    ''' </summary>
    ''' <param name="msg">string message to display as status</param>
    ''' <remarks></remarks>
    Public Sub DisplayStatus(ByVal msg As String) Implements IDataForm.DisplayStatus
        ' Blank or whitespace-only messages, including Nothing, are not added to the
        ' displayed-message list, but they still replace the status strip text, which is how
        ' callers clear it.
        If Trim(msg) <> "" Then AddDisplayedMessage("Payables Payments (CL)", msg)
        Try
            _SSManager.setStatusMessage(msg)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DisplayUsersec(ByVal s As String)
        ' Without a status strip manager there is nowhere to show the text, so the call does
        ' nothing.
        If _SSManager IsNot Nothing Then

            Try
                _SSManager.setUsersecString(s)
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub DisplayMode(ByVal theMode As ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE, Optional ByVal extraMessage As String = "") Implements IDataForm.DisplayMode

        ' Builds the status strips on first use; if that fails, the panel update below throws and
        ' is ignored, leaving the mode unshown.
        If _SSManager Is Nothing Then
            Try
                SetUpStatusStrips()
            Catch ex As Exception

            End Try

        End If
        Try
            _SSManager.DataAccessModePanel.Visible = True
            _SSManager.DataAccessModePanel.Text = ModeString(theMode) & extraMessage
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Gets the data from the database
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GetData() Implements IDataForm.GetData
    End Sub

    ''' <summary>
    ''' Get data from the database
    ''' </summary>
    ''' <param name="parms">parms to use to get the data</param>
    ''' <remarks></remarks>
    Public Sub GetData(ByVal parms As Object) Implements IDataForm.GetData
        GetData()
    End Sub

    ''' <summary>
    ''' Saves the data to the database.
    ''' Returns the status of the save - True = successful.
    ''' </summary>
    ''' <returns>Returns a Boolean value: True = success, False = failure</returns>
    ''' <remarks></remarks>
    Public Function SaveData() As Boolean Implements IDataForm.SaveData
        Dim result As Boolean
        Dim savedAndChanged As Boolean = False 'used to tell if we saved correctly and if row changed
        ' Remembers the selected grid index to restore after the save, or the last index when none
        ' is selected; an empty grid gives -1.
        Dim SelRow As Integer = -1
        Dim theStatus As String = ""
        If qgPV.CurrentRow IsNot Nothing Then
            SelRow = qgPV.CurrentRow.Index
        Else
            SelRow = qgPV.Rows.Count - 1
        End If
        Try
            ' The loop exists so that an accepted override password can rerun the same add or
            ' change call.
            Do
                Dim needsOverride As Boolean = False
                DisplayStatus(Nothing)

                ' Add mode sends the whole current set with a single-space argument and the
                ' current override flag.
                If Mode = DATA_FORM_MODE.ADD_MODE Then
                    Dim result2 As PCL020Manager.AddEMRecordsResult = _
                        PCL020Manager.AddEMRecords(TELTANORClass.UserDiNo, CurrEMPaymentRecords, Space(1), _
                                              _IsOverrideMode)

                    result = result2.IsSuccessful

                    If result Then
                        savedAndChanged = True
                        'if successful, change the changeflag to 'n'
                        For Each thePymt As PCL020Manager.EMPaymentRecord In _
                            CurrEMPaymentRecords.EMPayments
                            ' Saved records have their ChangeFlag cleared. Value is read into a
                            ' local, its Tag replaced and the local written back, so the change
                            ' reaches the record through its Value setter.
                            If thePymt.ChangeFlag Then
                                thePymt.ChangeFlag = False
                                Dim theData As TELTANORSystem.Databases.GLDSYS.EP_PAYMENT = thePymt.Value
                                theData.Tag = New Object
                                thePymt.Value = theData
                            End If
                        Next
                        Try
                            ClonedEMPaymentRecords = TryCast(CurrEMPaymentRecords.Clone(), PCL020Manager.EMPaymentRecords)
                        Catch ex As Exception

                        End Try


                        theStatus = result2.ToString
                        DisplayStatus(theStatus)

                        DisplayUsersec("")

                        ClearDirtyFlag()

                        ' Unless the form is set to stay in add mode, a successful add returns the
                        ' form to display mode.
                        If Not _StayInAddMode Then Mode = DATA_FORM_MODE.DSPLY_MODE

                        'get the Updated payables record
                        'get the updated data
                        Dim newPayables As PCL010Manager.PayablesDetail = _
                            PCL010Manager.GetPayablesDetail(EntryPoint._MySocketProxy, _
                                                            New _
                                                            PCL010Manager. _
                                                            GetPayablesDetailParms(
                                                            TELTANORClass.UserDiNo,
                                                            CurrPayablesRecord.Value.YrNo,
                                                            CurrPayablesRecord.Value.No))
                        Dim newPaymt As PCL020Manager.EMPaymentRecords = _
                            PCL020Manager.GetEMPaymentRecords(EntryPoint._MySocketProxy, _
                                                              New PCL020Manager.GetEMPaymentsParms(
                                                                newPayables.Value.No, CurrPayablesRecord.Value.YrNo))

                        ' Only Save and Stay replaces the form's records with the re-read ones and
                        ' redraws; Save and Return leaves them because the form is about to close.
                        If _SaveAndStay Then
                            CurrPayablesRecord = newPayables
                            CurrEMPaymentRecords = newPaymt

                            DisplayData()
                        End If

                        ' When the main form's selected node is "CL", the matching row in the
                        ' payables search results is refreshed with the new detail and vendor
                        ' name.
                        If frmMain.SelectNode = "CL" Then
                            Dim VendLongName As String = UcVendorDisplay1.VendorNameWithoutAddress
                            EntryPoint._mainForm.ctlSearchPayablesResults.UpdateTnx(newPayables.Value.No, _
                                                                         newPayables, VendLongName, _
                                                                         False, _
                                                                         True)
                        End If
                    Else
                        Dim errStr As New StringBuilder
                        With errStr
                            .AppendLine("The following errors occurred: ")
                            .AppendLine(result2.ToString)
                            If result2.ToString.ToUpper.Contains("ACCOUNT OVERDRAWN") Then
                                needsOverride = True
                                .AppendLine(vbCrLf & vbCrLf & "To authorize this transaction, use the override password for your district.  ")

                            End If
                        End With
                        If Not needsOverride Then
                            MsgBox(errStr.ToString, MsgBoxStyle.Critical, "Error adding EM data")
                        Else
                            ' The override prompt uses OK and Cancel. On OK, the override menu
                            ' item runs ValidateOverride; if override mode is then on, Continue Do
                            ' repeats the add with the flag set.
                            Dim res As DialogResult = MessageBox.Show(errStr.ToString, "Needs override", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, "Set the override password", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                            Select Case res
                                Case DialogResult.OK
                                    OverridePWMenuItem.PerformClick()
                                    If _IsOverrideMode Then Continue Do
                                Case DialogResult.Cancel

                            End Select
                        End If

                    End If

                    ' Exit Try leaves the outer Try at once, so after an add the grid reselection
                    ' block after the loop is skipped and only Finally and the tail run.
                    If Not _ChangeFormShowing Then
                        Mode = DATA_FORM_MODE.DSPLY_MODE
                    End If
                    Exit Try
                ElseIf Mode = DATA_FORM_MODE.CHNGE_MODE Then
                    ' Change mode sends the same set through ChangeEMRecords with the same
                    ' single-space argument and override flag.
                    Dim result1 As PCL020Manager.ChangeEMRecordsResult = _
                        PCL020Manager.ChangeEMRecords(TELTANORClass.UserDiNo, CurrEMPaymentRecords, Space(1), _
                                              _IsOverrideMode)
                    result = result1.IsSuccessful

                    If result Then
                        theStatus = "Save succeeded"
                        DisplayStatus(theStatus)
                        Try

outer:

                            ' After each flagged record is cleared and stored back, GoTo restarts
                            ' the scan, and the Dim resets intCounter to -1. Cleared records are
                            ' skipped, so the scan ends once none is flagged. For example, with
                            ' records 1 and 3 flagged there are three passes, and
                            ' CurrEMPaymentRecord ends as record 3.
                            Dim intCounter As Integer = -1
                            For Each pymt As PCL020Manager.EMPaymentRecord In CurrEMPaymentRecords.EMPayments
                                intCounter += 1
                                If pymt.ChangeFlag Then
                                    'set the "tag" for the data record.  Since we got the change to certify,
                                    'set the change flag to "n"
                                    pymt.ChangeFlag = False
                                    Dim theData As GLDSYS.EP_PAYMENT = pymt.Value
                                    theData.Tag = New Object
                                    pymt.Value = theData
                                    CurrEMPaymentRecord = pymt
                                    CurrEMPaymentRecords.EMPayments(intCounter) = pymt
                                    GoTo outer
                                End If
                            Next
                            ClonedEMPaymentRecords = TryCast(CurrEMPaymentRecords.Clone(), PCL020Manager.EMPaymentRecords)
                            ' The open change form receives the last record cleared above.
                            If _ChangeFormShowing Then
                                Try
                                    _frmChangePCL020.CurrEMPaymentRecord = CurrEMPaymentRecord
                                Catch ex As Exception

                                End Try
                            End If
                        Catch ex As Exception

                        End Try
                        theStatus = result1.ToString
                        DisplayStatus(theStatus)

                        DisplayUsersec("")
                        ClearDirtyFlag()

                        ' Without a change form the view returns to display mode, and the result
                        ' is shown on this form and, when the change form is open, on that form
                        ' too.
                        If Not _ChangeFormShowing Then
                            Mode = DATA_FORM_MODE.DSPLY_MODE
                            theStatus = result1.ToString
                            DisplayStatus(theStatus, True)
                        End If
                        Exit Do
                    Else
                        Dim errStr As New StringBuilder
                        With errStr
                            .AppendLine("The following errors occurred: ")
                            .AppendLine(result1.ToString)
                            If result1.ToString.ToUpper.Contains("ACCOUNT OVERDRAWN") Then
                                needsOverride = True
                                .AppendLine(vbCrLf & vbCrLf & "To authorize this transaction, use the override password for your district.  ")
                            End If
                        End With
                        ' Any outcome other than an accepted override password ends the loop. An
                        ' accepted password falls through to Loop and retries the change.
                        If Not needsOverride Then
                            MsgBox(errStr.ToString, MsgBoxStyle.Critical, "Error changing EM data")
                            Exit Do
                        Else
                            Dim res As DialogResult = MessageBox.Show(errStr.ToString, "Needs override", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, "Set the override password", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                            Select Case res
                                Case System.Windows.Forms.DialogResult.OK
                                    OverridePWMenuItem.PerformClick()
                                    If Not _IsOverrideMode Then
                                        Exit Do
                                    End If
                                Case DialogResult.Cancel
                                    Exit Do
                                Case Else
                                    Exit Do
                            End Select
                        End If

                    End If
                Else
                    ' In display mode there is nothing to save, so the method leaves with result
                    ' False.
                    Exit Try
                End If
            Loop

            Try

                ' The remembered row is reselected only if it still exists. For example, SelRow 3
                ' in a 3-row grid gives -1, meaning no row.
                If qgPV.RowCount > SelRow Then
                    _CurrentRow = SelRow
                Else
                    _CurrentRow = -1
                End If

                DisplayData()
                If qgPV.RowCount > SelRow Then
                    qgPV.GoToRow(SelRow)
                End If
            Catch ex As Exception

            End Try

        Catch ex As Exception
        Finally
            ' Runs on every exit path so the form is always re-enabled, even after Exit Try.
            Me.Enabled = True
        End Try
        ' Only a successful save resets the message panel color and refreshes the data.
        If result Then

            SetMessagePanelColor(_SSManager, False)
            RefreshData()
        End If
        ' After a change or a failure the earlier selection is restored once more, because the
        ' refresh can move it; a successful add skips this.
        If savedAndChanged = False AndAlso SelRow >= 0 AndAlso qgPV.RowCount > SelRow Then
            qgPV.GoToRow(SelRow)
        End If
        ' Repeats the final result so it stays in the status strip after the refresh above.
        DisplayStatus(theStatus)

        Return result

    End Function

    ''' <summary>
    ''' Saves the data selectively using arguments
    ''' </summary>  
    ''' <param name="data">Arguments that explain which data is to be saved.  If saving the entire object, this can be set to Nothing</param>
    ''' <returns>Returns a Boolean value: True = success, False = failure</returns>
    ''' <remarks></remarks>
    Public Function SaveData(ByVal data As Object) As Boolean Implements IDataForm.SaveData
        Return SaveData()
    End Function

    ''' <summary>
    ''' Sets the isDirty flag to True
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetDirtyFlag() Implements IDataForm.SetDirtyFlag
        ' Writes the field directly, so DataObjectChanged is not raised here, unlike with the
        ' IsDirty setter.
        _isDirty = True
    End Sub

    ''' <summary>
    ''' Sets the controls on the form appropriately for the mode of the form and object
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetFormMode() Implements IDataForm.SetFormMode
        SetFormMode(Mode)

    End Sub

    Public Sub SetFormMode(mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.SetFormMode
        ' enable is True in any mode other than display, and it drives the Inspect items. The save
        ' buttons are enabled only in change mode.
        Dim enable As Boolean = mode <> DATA_FORM_MODE.DSPLY_MODE
        SetMessagePanelColor(_SSManager, False)
        EnableDisableSaveButtons(mode = DATA_FORM_MODE.CHNGE_MODE)
        Dim addMode As Boolean = mode = DATA_FORM_MODE.ADD_MODE
        Dim changeMode As Boolean = mode = DATA_FORM_MODE.CHNGE_MODE

        tsbInspect.Enabled = enable
        InspectMenuItem.Enabled = enable

        ' Change needs display mode, change permission, access, a writable application and node,
        ' and not add mode. Add follows the same rule with add permission. The menu items mirror
        ' their toolbar buttons.
        tsbChange.Enabled = (Not enable AndAlso UserSecurityManager.USERSEC_PCL020.ChangeAllowed AndAlso UserSecurityManager.USERSEC_PCL020.AllowAccess AndAlso _
            ApplicationWritable AndAlso NodeWritable AndAlso Not addMode)
        ChangeMenuItem.Enabled = tsbChange.Enabled
        tsbAdd.Enabled = (Not enable AndAlso UserSecurityManager.USERSEC_PCL020.AddAllowed AndAlso UserSecurityManager.USERSEC_PCL020.AllowAccess AndAlso
        ApplicationWritable AndAlso NodeWritable AndAlso Not changeMode)
        AddRecordMenuItem.Enabled = tsbAdd.Enabled
        ' Delete ignores the mode and depends only on whether the current grid row may be deleted.
        tsbDelete.Enabled = CanDeleteCurrentRecord(qgPV.GetCurrentRow)
        DeleteRecordMenuItem.Enabled = tsbDelete.Enabled
        mnuDeleteLine.Enabled = tsbDelete.Enabled

        If mode = DATA_FORM_MODE.DSPLY_MODE Then
            _isDirty = False
        End If

        ' The status panel shows Me.Mode, not the mode argument passed in.
        DisplayMode(Me.Mode)

    End Sub

    Public Sub ShowForm(ByVal caller As Object) Implements IDataForm.ShowForm
        ' When the caller is a Form, it becomes the owner and is kept as CallingForm; otherwise
        ' the form is shown unowned and CallingForm is Nothing.
        Dim callerForm As Form = TryCast(caller, Form)
        If callerForm IsNot Nothing Then
            _callingForm = callerForm
            Me.Show(callerForm)
        Else
            _callingForm = Nothing
            Me.Show()
        End If
        'if anything else needs to be done when showing the form, do that here.
    End Sub

    Public Sub ShowForm(ByVal caller As Object, ByVal mode As ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.ShowForm
        ' The mode is applied before showing so the controls are already set when the form
        ' appears.
        Me.Mode = mode
        ShowForm(caller)
    End Sub

    ''' <summary>
    ''' Validates an input object
    ''' </summary>
    ''' <returns>Returns a Boolean value indicating whether or not the object is valid</returns>
    ''' <remarks></remarks>
    Public Function ValidateData() As Boolean Implements IDataForm.ValidateData
        Return False
    End Function

    ''' <summary>
    ''' Validates the data in an input object
    ''' </summary>
    ''' <param name="data">Arguments that explain which data is to be validated.  If data is Nothing, then the whole object is validated.</param>
    ''' <returns>Returns a Boolean value indicating whether or not the data is valid</returns>
    ''' <remarks></remarks>
    Public Function ValidateData(ByVal data As Object) As Boolean Implements IDataForm.ValidateData
        Return ValidateData()
    End Function

#End Region

#Region "Control Event Handlers"

    Private Sub tsbSaveandReturn_Click(sender As System.Object, e As System.EventArgs) Handles tsbSaveandReturn.Click, SaveAndReturnMenuItem.Click
        ' The buttons are disabled at once. The flags then block a second save until a mouse-up or
        ' key-up rearms _SaveEnabled.
        EnableDisableSaveButtons(False)
        DisplayStatus("")
        If Not _SaveEnabled Or _SaveInProgress Then Exit Sub
        _SaveInProgress = True
        _SaveEnabled = False
        ' A successful save clears the dirty flag and closes the form; a failure reopens saving so
        ' the user can try again.
        If SaveData() Then
            IsDirty = False

            Close()
        Else
            _SaveInProgress = False
            _SaveEnabled = True
        End If
    End Sub

    Private Sub tsbSaveandStay_Click(sender As System.Object, e As System.EventArgs) Handles tsbSaveandStay.Click, SaveAndStayMenuItem.Click
        EnableDisableSaveButtons(False)
        DisplayStatus("")
        If Not _SaveEnabled Or _SaveInProgress Then Exit Sub
        _SaveEnabled = False
        ' _SaveAndStay makes SaveData re-read and redraw the records after an add; Finally clears
        ' it and the in-progress flag on every path.
        _SaveAndStay = True
        _SaveInProgress = True
        Try
            If SaveData() Then
                IsDirty = False
            Else
                _SaveEnabled = True
            End If

        Catch ex As Exception
            _SaveEnabled = True
        Finally
            _SaveAndStay = False
            _SaveInProgress = False
        End Try
    End Sub

    Private Sub Save_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles tsbSaveandReturn.MouseUp, _
        tsbSaveandStay.MouseUp, SaveAndReturnMenuItem.MouseUp, SaveAndStayMenuItem.MouseUp
        ' Each mouse-up or key-up rearms saving unless a save is running, so one release allows
        ' one save.
        If _SaveInProgress Then Exit Sub
        'reset save enabled flag
        _SaveEnabled = True
    End Sub

    Private Sub Form_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If _SaveInProgress Then Exit Sub
        'reset save enabled flag
        _SaveEnabled = True
    End Sub

    Private Sub tsbPrintScreen_Click(sender As System.Object, e As EventArgs) Handles tsbPrintScreen.Click, _
        PrintScreenMenuItem.Click
        DisplayStatus("")
        PrintForm(Me)
    End Sub

    Private Sub tsbGridOutput_Click(sender As System.Object, e As EventArgs) Handles tsbGridOutput.Click, tsmGridOutput.Click
        DisplayStatus("")
        qgPV.OutputGrid()

    End Sub

    Private Sub tsmInstaprint_Click(sender As System.Object, e As System.EventArgs) Handles tsbInstaprint.Click, tsmInstaprint.Click
        ' Only clears the status text.
        DisplayStatus("")
    End Sub


    Private Sub OverridePWMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OverridePWMenuItem.Click
        DisplayStatus("")
        ' SaveData clicks this item when an overdrawn account needs authorizing, then reads
        ' IsOverrideMode to decide whether to retry.
        ValidateOverride(True)
    End Sub

#End Region


End Class
