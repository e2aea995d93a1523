' Provides the data-form behaviour of the PO payments screen: mode switching, toolbar and menu
' enabling, status-strip text, and saving of the payment records for the current purchase order.
' Setting Mode asks the user to confirm when there are unsaved edits, stores the new mode and then
' calls SetFormMode. SetFormMode enables buttons from the PO's year, its approval, the user's
' POPYMT rights and writability, and redisplays the data unless _DontReload is set. SaveData adds
' or changes CurrPOPaymentRecords through POManager depending on the mode, can copy the
' separate-check value to other PO lines through UpdateSeparateCheck, and then clears the change
' flags and the dirty flag. While _ChangeFormShowing is set, _frmChangePOPaymentsX is kept in step
' with the mode and the current payment record.
#Region " Option Statements "

Option Explicit On
Option Infer Off
Option Strict On

#End Region

#Region " Imports Statements "

Imports System.ComponentModel
Imports TELTANORSystem.GUI
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports GlobalServerCalls.ConstantsAndStructures
Imports TELTANORSystem.Common
Imports TELTANORSystem.Common.QueryResults
Imports TELTANORSystem.Databases
Imports TELTANORSystem.Utilities
Imports CybeLia.POManager
Imports TELTANORSystem.TELTANORNetBase

#End Region

Partial Public Class frmPOPaymentsX
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region " Properties "

    ''' <summary>
    ''' Writes the mode text on the status strip, building the strip manager first if it does not
    ''' exist yet. Errors in either step are swallowed, so a missing panel never stops a mode
    ''' change. In delete mode the text is replaced only when extraMessage is non-empty; otherwise
    ''' the previous text stays. Any other mode shows ModeString(theMode) followed by extraMessage,
    ''' for example the mode name plus " - Override Mode" when SetFormMode passes that suffix.
    ''' </summary>
    Private Sub DisplayMode(ByVal theMode As DATA_FORM_MODE, Optional ByVal extraMessage As String = "") Implements IDataForm.DisplayMode
        If _SSManager Is Nothing Then
            Try
                SetUpStatusStrips()
            Catch ex As Exception

            End Try
        End If
        Try
            _SSManager.DataAccessModePanel.Visible = True
            If theMode = DATA_FORM_MODE.DeleteDataMode Then
                If extraMessage <> "" Then
                    _SSManager.DataAccessModePanel.Text = extraMessage
                End If
            Else
                _SSManager.DataAccessModePanel.Text = ModeString(theMode) & extraMessage
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Sub GetData() Implements IDataForm.GetData

    End Sub

    Public Sub GetData(ByVal parms As Object) Implements IDataForm.GetData

    End Sub

    Public Property CurrDefaultDiscountPct As Double
        Get
            Return _currDefaultDiscountPct
        End Get
        Set(value As Double)
            _currDefaultDiscountPct = value
        End Set
    End Property

    ''' <summary>
    ''' Fiscal year used for the payment lookups in CheckSeparateFlag and UpdateSeparateCheck and
    ''' for pseudo-code resolution. It is normally set as a side effect of assigning
    ''' CurrPurchaseOrderRecord.
    ''' </summary>
    Public Property CurrFY As String
        Get
            Return _currFY
        End Get
        Set(value As String)
            _currFY = value
        End Set
    End Property

    Public Property CurrPOPaymentRecord As POManager.POPaymentRecord
        Get
            Return _currPOPaymentRecord
        End Get
        Set(value As POManager.POPaymentRecord)
            _currPOPaymentRecord = value
        End Set
    End Property
    Public Property CurrPOPaymentRecords As POManager.POPaymentRecords
        Get
            Return _currPOPaymentRecords
        End Get
        Set(value As POManager.POPaymentRecords)
            _currPOPaymentRecords = value
        End Set
    End Property
    Public Property CurrPOReqHeaderRecord As POManager.POReqHeaderRecord
        Get
            Return _currPOReqHeaderRecord
        End Get
        Set(value As POManager.POReqHeaderRecord)
            _currPOReqHeaderRecord = value
        End Set
    End Property

    ''' <summary>
    ''' Converts CurrAccountLineNumber to a grid row through GetAccountRowIndex and moves the grid's
    ''' current cell to column 0 of that row. It then activates that line and opens the payment
    ''' maintenance screen for LastAccountLine.
    ''' </summary>
    Public Function SelectNextLine() As Boolean
        Dim lineNumber As Integer = GetAccountRowIndex(CurrAccountLineNumber)
        Me.qgPOPayments.CurrentCell = Me.qgPOPayments.Item(0, lineNumber)
        ActivateAccountLine(lineNumber, True)
        ShowPOPaymentMaintenanceScreen(True, LastAccountLine)
    End Function
    ''' <summary>
    ''' Blanks both "next" toolstrip text fields and always returns an empty string.
    ''' </summary>
    Public Function ClearNextFields() As String
        Me.tsPOPayments.Text = ""
        Me.tstNextPOLine.Text = ""
        Return ""
    End Function

    ''' <summary>
    ''' When the change form is open, this brings it to the front and asks it to close. The result
    ''' is read from _ChangeFormShowing afterwards, so if CloseForm leaves the change form open the
    ''' caller gets False. An exception before that point leaves the initial True.
    ''' </summary>
    Public Function CanAcceptNewPO() As Boolean
        Dim retVal As Boolean = True
        Try
            If _ChangeFormShowing AndAlso _frmChangePOPaymentsX IsNot Nothing AndAlso Not _frmChangePOPaymentsX.IsDisposed Then
                _frmChangePOPaymentsX.BringToFront()
                _frmChangePOPaymentsX.CloseForm()
            End If
            retVal = Not _ChangeFormShowing
        Catch ex As Exception

        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Assigning a PO also sets CurrFY. When the header's PohxYear is numeric, that value is used.
    ''' For a Nothing PO or a non-numeric year, CurrFY becomes UserYear.
    ''' </summary>
    Public Property CurrPurchaseOrderRecord() As PurchaseOrderInfo
        Set(value As PurchaseOrderInfo)
            _currPurchaseOrderRecord = value
            If _currPurchaseOrderRecord IsNot Nothing AndAlso IsNumeric(_currPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxYear) Then
                CurrFY = _currPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxYear
            Else
                CurrFY = UserYear
            End If

        End Set
        Get
            Return _currPurchaseOrderRecord
        End Get
    End Property

    ''' <summary>
    ''' A value of -1 means no transaction line is selected. SetFormMode resets it to -1 in every
    ''' mode except change mode.
    ''' </summary>
    Public Property CurrTransactionLineIdx() As Int32
        Set(value As Int32)
            _currTransactionLineIdx = value
        End Set
        Get
            Return _currTransactionLineIdx
        End Get
    End Property
    Public Property CurrVendorAddtlAddresses As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord)
        Get
            Return UcVendorDisplay1.CurrVendorAddtlAddresses
        End Get
        Set(ByVal value As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord))
            _currVendorAddtlAddresses = value
        End Set
    End Property
    ''' <summary>
    ''' The vendor is held by UcVendorDisplay1. Setting this property only passes the vendor number
    ''' to the control, or "" for Nothing. Reading it returns the record the control has loaded for
    ''' that number.
    ''' </summary>
    Public Property CurrVendorRecord() As GlobalServerCalls.VendorRecord
        Set(value As GlobalServerCalls.VendorRecord)
            If value Is Nothing Then
                UcVendorDisplay1.VendorNumber = ""
            Else
                UcVendorDisplay1.VendorNumber = value.Value.No
            End If
        End Set
        Get
            Return UcVendorDisplay1.CurrVendorRecord
        End Get
    End Property
    Public Property HatchColor() As Color
        Get
        End Get
        Set(value As Color)
        End Set
    End Property
    ''' <summary>
    ''' Combines the form name and the current mode text, as Name &amp; "." &amp; ModeString(Mode).
    ''' </summary>
    Public ReadOnly Property ID() As String
        Get
            Return Me.Name & "." & ModeString(Mode)
        End Get
    End Property

    ''' <summary>
    ''' Only code inside the class can set this, through SetDirtyFlag and ClearDirtyFlag. Setting it
    ''' to True raises DataObjectChanged. Setting it to False resets the message panel colour,
    ''' clears the user-security text and removes the edit markers from every detail-grid row.
    ''' </summary>
    Public Property IsDirty() As Boolean
        Get
            Return _isDirty
        End Get

        Private Set(ByVal value As Boolean)
            _isDirty = value

            If value Then
                RaiseEvent DataObjectChanged(Me, EventArgs.Empty)
            Else
                ModGlobal.SetMessagePanelColor(_SSManager, False)

                DisplayUsersec("")
                With Me.qgPOPaymentDetail
                    For i As Int32 = 0 To .Rows.Count - 1
                        Try
                            ' Reapplies each row's own default back colour to its cells. A failure
                            ' on one row is swallowed so the remaining rows are still reset.
                            ModGlobal.ChangeAGridRowsBackColor(Me.qgPOPaymentDetail, i, .Rows(i).DefaultCellStyle.BackColor)
                            If Not .Rows(i).HeaderCell.Value Is Nothing Then
                                Dim colString As String = .Rows(i).HeaderCell.Value.ToString
                                ' Edited rows carry "*" in their header text. Every asterisk is
                                ' removed, so a header of "3*" becomes "3".
                                colString = colString.Replace("*", "")
                                .Rows(i).HeaderCell.Value = colString
                            End If
                        Catch ex As Exception

                        End Try

                    Next
                End With
            End If
        End Set
    End Property


    Public Property Mode() As DATA_FORM_MODE
        Get
            Return _mode
        End Get

        Set(ByVal value As DATA_FORM_MODE)
            ' Confirmation is asked only when the mode really changes, the old mode is not
            ' nullDataMode and there are unsaved edits. If the user declines, _mode keeps its old
            ' value and SetFormMode is not called.
            If value <> _mode Then
                If _mode <> DATA_FORM_MODE.nullDataMode Then
                    If _isDirty Then
                        Try
                            Me.Focus()
                        Catch ex As Exception

                        End Try
                        Dim oldMode As String = ModeString(_mode)
                        Dim newMode As String = ModeString(value)
                        If Not ModGlobal.ConfirmChangeOfMode(_mode, value) Then
                            Exit Property
                        End If

                    End If

                End If
            End If

            _mode = value
            ' While SetFormMode runs, _DontReload is forced to True if the mode came from the
            ' change form, which skips DisplayData. The original value is restored afterwards so
            ' that whoever owns the flag sees it unchanged.
            Dim origDontReload As Boolean = _DontReload
            _DontReload = origDontReload Or _ModeSetFromChangeForm
            Me.SetFormMode()
            _DontReload = origDontReload
            ' Passes the new mode on to the open change form so both forms show the same mode.
            If Me._ChangeFormShowing Then
                _frmChangePOPaymentsX.Mode = _mode
            End If
        End Set
    End Property

    ''' <summary>
    ''' In add mode this calls AddPORecord and in change mode ChangePORecord, always on the whole
    ''' CurrPOPaymentRecords set. The result is the IsSuccessful value of that first call. Any other
    ''' mode, or an exception, reaches the end of the function and returns the Boolean default,
    ''' False. The Finally block re-enables the form on every path.
    ''' </summary>
    Public Function SaveData() As Boolean Implements IDataForm.SaveData
        Try
            Me.DisplayStatus("saving ...")
            If Me.Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.AddDataMode Then
                Dim results As POManager.AddPORecordResult = AddPORecord(UserDiNo, Me.CurrPOPaymentRecords, Space(1), _IsOverrideMode)

                If results.IsSuccessful Then
                    If modGlobal.frmChangePOPaymentsXUpdateAllSeparateCheck Then
                        ' The add is already stored, so a failure here is told and the records are
                        ' still reset below; saving them again would add them twice.
                        Dim changeResults As POManager.ChangePORecordResult = POManager.ChangePORecord(UserDiNo, Me.CurrPOPaymentRecords, Space(1), _IsOverrideMode)
                        If Not changeResults.IsSuccessful Then
                            MsgBox("The following errors occurred: " & vbCrLf & changeResults.ToString, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Error adding PO data")
                        End If
                        ' In add mode a failed separate-check update is only reported. The save
                        ' still returns the add result.
                        If Not UpdateSeparateCheck() Then
                            MsgBox("The separate check value could not be updated on all lines.", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Error adding PO data")
                        End If
                    End If
                    ' After a successful add, every record has its ChangeFlag cleared and its Tag
                    ' set to Nothing. Value is copied to a local, edited and assigned back through
                    ' the property so the change reaches rec.
                    For Each rec As POPaymentRecord In Me.CurrPOPaymentRecords.POPayments
                        rec.ChangeFlag = False
                        Dim val As TELTANORSystem.Databases.GLDSYS.PO_PAYMENT = rec.Value
                        val.Tag = Nothing
                        rec.Value = val
                    Next

                    Me.DisplayStatus(results.ToString, True)
                    DisplayUsersec("")

                    Me.ClearDirtyFlag()
                    ' _StayInAddMode keeps the form in add mode after a save so that more payments
                    ' can be entered.
                    If Not _StayInAddMode Then
                        Me.Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.nullDataMode
                    End If
                Else
                    Dim sb As New System.Text.StringBuilder
                    sb.AppendLine("The following errors occurred: ")
                    sb.AppendLine(results.ToString)
                    MsgBox(sb.ToString, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Error adding PO data")

                End If
                Return results.IsSuccessful

            ElseIf Me.Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.ChangeDataMode Then
                Dim results As POManager.ChangePORecordResult = POManager.ChangePORecord(UserDiNo, Me.CurrPOPaymentRecords, Space(1), _IsOverrideMode)
                If results.IsSuccessful Then
                    If modGlobal.frmChangePOPaymentsXUpdateAllSeparateCheck Then
                        ' Unlike add mode, a failed separate-check update here returns False even
                        ' though the primary change was stored. The callers then keep the form
                        ' dirty and re-enable the save buttons.
                        If Not UpdateSeparateCheck() Then
                            MsgBox("The separate check value could not be updated on all lines.", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Error changing PO data")
                            Return False
                        End If
                    End If
                    Try
                        ' Only records with ChangeFlag set are reset. The last such record becomes
                        ' CurrPOPaymentRecord, and that record is then handed to the change form.
                        For Each rec As POPaymentRecord In Me.CurrPOPaymentRecords.POPayments
                            If rec.ChangeFlag Then
                                rec.ChangeFlag = False
                                Dim val As TELTANORSystem.Databases.GLDSYS.PO_PAYMENT = rec.Value
                                val.Tag = Nothing
                                rec.Value = val
                                Me.CurrPOPaymentRecord = rec
                            End If
                        Next
                        If _ChangeFormShowing Then
                            Try
                                _frmChangePOPaymentsX.CurrPOPaymentRecord = Me.CurrPOPaymentRecord
                            Catch ex As Exception

                            End Try
                        End If

                    Catch ex As Exception

                    End Try

                    Me.DisplayStatus(results.ToString, True)
                    DisplayUsersec("")
                    Me.ClearDirtyFlag()
                    ' While the change form is open the form stays in change mode so editing can
                    ' go on there. Otherwise it returns to nullDataMode and shows the result
                    ' again, because the mode change resets the status text.
                    If Not _ChangeFormShowing Then
                        Me.Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.nullDataMode
                        Me.DisplayStatus(results.ToString, True)
                    End If
                Else
                    Dim sb As New System.Text.StringBuilder
                    sb.AppendLine("The following errors occurred: ")
                    sb.AppendLine(results.ToString)
                    MsgBox(sb.ToString, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Error changing PO data")

                End If
                Return results.IsSuccessful
            End If
        Catch ex As Exception
            ' After the message box, control reaches the end of the function, so the caller
            ' receives False.
            MsgBox(ex.Message, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Error saving PO data")
        Finally
            Me.Enabled = True
        End Try
    End Function


    Public Function CheckSeparateFlag(ByVal testvalue As String) As Boolean
        Dim LineNo As Int32
        If Me.qgPOPayments.RowCount = 1 Then
            Return True
        Else
            For i As Integer = 0 To Me.qgPOPayments.RowCount - 1
                ' If the line cell is Nothing, LineNo keeps the previous row's value, which is 0
                ' for the first row. If the cell text does not parse, TryParse sets LineNo to 0.
                ' Every row is fetched separately, so a line number that appears twice is looked
                ' up twice.
                If Me.qgPOPayments.GetCellValue(Me.qgPOPayments.Columns("colLineNo").Index, i) IsNot Nothing Then
                    Int32.TryParse((Me.qgPOPayments.GetCellValue(Me.qgPOPayments.Columns("colLineNo").Index, i)).ToString, LineNo)
                End If

                ' The current line is skipped because its value is the one being edited in the
                ' change form.
                If LineNo <> Me.CurrAccountLineNumber Then

                    Dim poPayInfo As POPaymentRecords
                    Dim parms As New POManager.POPaymentRecordRequestParms(UserDiNo, CurrFY, CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo, LineNo)
                    poPayInfo = GetPOPaymentRecord(_MySocketProxy, parms)
                    If poPayInfo.POPayments IsNot Nothing Then
                        For Each payment As POPaymentRecord In poPayInfo.POPayments
                            If isZeroDate(payment.Value.DatePaid) Then
                                If payment.Value.Status = "P" OrElse payment.Value.Status = "F" Then
                                    If payment.Value.DescRfu <> testvalue Then
                                        Return False
                                    End If
                                End If
                            End If
                        Next
                    End If

                    ' do a get POPay for each unique line number in grid
                    ' 	return all outstanding payments and payments in status P or F for a line in grid
                    ' Compare each DescRfu value for each payment record to value in frmChangePOPaymentsX.  If all match return True, else return false
                End If
            Next
            Return True
        End If
    End Function
    ''' <summary>
    ''' Uses the same row selection and payment filter as CheckSeparateFlag. Here every mismatching
    ''' DescRfu is overwritten with modGlobal.frmChangePOPaymentsXSeparateCheckValue. Each line is
    ''' saved with one ChangePORecord call on its whole fetched set. The first failed save returns
    ''' False, and lines saved before it stay saved.
    ''' </summary>
    Private Function UpdateSeparateCheck() As Boolean
        Dim LineNo As Int32
        If Me.qgPOPayments.RowCount = 1 Then
            Return True
        Else
            For i As Integer = 0 To Me.qgPOPayments.RowCount - 1
                If Me.qgPOPayments.GetCellValue(Me.qgPOPayments.Columns("colLineNo").Index, i) IsNot Nothing Then
                    Int32.TryParse((Me.qgPOPayments.GetCellValue(Me.qgPOPayments.Columns("colLineNo").Index, i)).ToString, LineNo)
                End If

                If LineNo <> Me.CurrAccountLineNumber Then
                    Dim poPayInfo As POPaymentRecords
                    Dim parms As New POManager.POPaymentRecordRequestParms(UserDiNo, CurrFY, CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo, LineNo)
                    poPayInfo = GetPOPaymentRecord(_MySocketProxy, parms)
                    ' RecChanged is reset for each line, so lines that already match are never
                    ' sent back to the server.
                    Dim RecChanged As Boolean = False
                    If poPayInfo.POPayments IsNot Nothing Then
                        For Each payment As POPaymentRecord In poPayInfo.POPayments
                            If isZeroDate(payment.Value.DatePaid) Then
                                If payment.Value.Status = "P" OrElse payment.Value.Status = "F" Then
                                    If payment.Value.DescRfu <> modGlobal.frmChangePOPaymentsXSeparateCheckValue Then
                                        ' Change value of payment.value.DescRfu to frmChangePOPaymentsXSeparateCheckValue; call change method
                                        Dim tmpVal As TELTANORSystem.Databases.GLDSYS.PO_PAYMENT = payment.Value
                                        tmpVal.DescRfu = frmChangePOPaymentsXSeparateCheckValue
                                        payment.Value = tmpVal
                                        RecChanged = True
                                    End If
                                End If
                            End If
                        Next
                    End If
                    If RecChanged Then
                        If Not POManager.ChangePORecord(UserDiNo, poPayInfo, Space(1), _IsOverrideMode).IsSuccessful Then
                            Return False
                        End If
                    End If

                End If
            Next
            Return True
        End If

    End Function

    ''' <summary>
    ''' This overload has an empty body and so returns False.
    ''' </summary>
    Public Function SaveData(ByVal data As Object) As Boolean Implements IDataForm.SaveData

    End Function
    Public Sub SetDirtyFlag() Implements IDataForm.SetDirtyFlag
        Me.IsDirty = True
    End Sub

    Public Sub SetFormMode() Implements IDataForm.SetFormMode
        Me.SetFormMode(Me.Mode)
    End Sub


    Public Sub SetFormMode(ByVal formMode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.SetFormMode
        ' inspectMode is True for every mode except nullDataMode. The Inspect controls are
        ' therefore offered only outside nullDataMode, and Change and Add both require it to be
        ' False.
        Dim inspectMode As Boolean = (formMode <> DATA_FORM_MODE.nullDataMode)
        If formMode = DATA_FORM_MODE.nullDataMode Then
            DisplayUsersec("")
        End If
        ModGlobal.SetMessagePanelColor(_SSManager, False)

        Me.EnableDisableSaveButtons(False)
        Dim addDataMode As Boolean = (formMode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.AddDataMode)
        Dim changeDataMode As Boolean = (formMode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.ChangeDataMode)

        Me.DisplayStatus("")
        ' The status text says whether the PO was found and whether it can only be inspected
        ' because its PohxYear is not the user's fiscal year.
        If CurrPurchaseOrderRecord IsNot Nothing AndAlso IsNumeric(CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo) Then
            If CurrPurchaseOrderRecord IsNot Nothing AndAlso CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxYear <> UserYear Then
                Me.DisplayStatus("This PO can only be inspected because it is not in fiscal year " & GetFullYear(UserYear))
            End If
        Else
            Me.DisplayStatus("Purchase Order not found")

        End If


        Dim POApproved As Boolean = IsThisPOApproved(True)
        Me.tsbInspect.Enabled = inspectMode
        Me.InspectMenuItem.Enabled = inspectMode
        ' Change is enabled only when all of these hold: the PO exists with a numeric number in
        ' the user's year, the form is in nullDataMode, and the user has POPYMT change and access
        ' rights. The application and node must also be writable, the PO must not be in add mode,
        ' and the PO must be approved.
        Me.tsbChange.Enabled = (Not (CurrPurchaseOrderRecord Is Nothing OrElse Not IsNumeric(CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo) OrElse CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxYear <> UserYear OrElse inspectMode OrElse Not UserSecurityManager.USERSEC_POPYMT.ChangeAllowed OrElse Not UserSecurityManager.USERSEC_POPYMT.Accessible OrElse Not Me.ApplicationWritable OrElse Not Me.NodeWritable OrElse addDataMode) AndAlso POApproved)

        Me.ChangeMenuItem.Enabled = Me.tsbChange.Enabled
        ' Add uses the same rules as Change, with the add right in place of the change right and
        ' change mode excluded. The invoice-add button and menu item follow its state.
        Me.tsbAdd.Enabled = (Not (CurrPurchaseOrderRecord Is Nothing OrElse Not IsNumeric(CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo) OrElse CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxYear <> UserYear OrElse inspectMode OrElse Not UserSecurityManager.USERSEC_POPYMT.AddAllowed OrElse Not UserSecurityManager.USERSEC_POPYMT.Accessible OrElse Not Me.ApplicationWritable OrElse Not Me.NodeWritable OrElse changeDataMode) AndAlso POApproved)

        Me.AddRecordMenuItem.Enabled = Me.tsbAdd.Enabled
        Me.tsbAddInvoice.Enabled = Me.tsbAdd.Enabled
        Me.tsmAddInvoice.Enabled = Me.tsbAdd.Enabled


        ' Delete needs neither PO approval nor nullDataMode. It is enabled for a current-year PO
        ' outside add mode when the user has the "D" payment action and access, and the
        ' application and node are writable.
        Me.tsbDelete.Enabled = (Not CurrPurchaseOrderRecord Is Nothing AndAlso IsNumeric(CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo) AndAlso CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxYear = UserYear AndAlso Not addDataMode AndAlso UserSecurityManager.USERSEC_POPYMT.IsPaymentActionAllowed(UserSecurityManager.USERSEC_POPYMT.PaymentActionKeys.D) AndAlso UserSecurityManager.USERSEC_POPYMT.Accessible AndAlso Me.ApplicationWritable AndAlso Me.NodeWritable)
        Me.DeleteRecordMenuItem.Enabled = Me.tsbDelete.Enabled

        If _IsOverrideMode AndAlso Me.Mode <> DATA_FORM_MODE.nullDataMode Then
            Me.DisplayMode(Me.Mode, " - Override Mode")
        Else
            Me.DisplayMode(Me.Mode, "")

        End If

        ' Leaving change mode drops the selected payment record and line index, so no stale
        ' selection carries into the next edit.
        If formMode <> DATA_FORM_MODE.ChangeDataMode Then
            CurrPOPaymentRecord = Nothing
            CurrTransactionLineIdx = -1
        End If


        If Not _DontReload Then
            Me.DisplayData()

            Dim s As String = ""
            Dim s2 As String = ""
            If Not _SSManager Is Nothing Then
                s = _SSManager.getStatusMessage
            End If
            POApproved = Me.IsThisPOApproved(True)
            If Not _SSManager Is Nothing Then
                s2 = _SSManager.getStatusMessage
            End If

            ' The status message after DisplayData and the message after the approval check are
            ' joined only when both are non-blank and different. For example, "X" and "Y" become
            ' "X.  Y"; when they are equal, the message on the strip stays as it is.
            If Trim(s) <> "" AndAlso Trim(s2) <> "" AndAlso Trim(s) <> Trim(s2) Then
                Me.DisplayStatus(Trim(s) & ".  " & Trim(s2))
            End If
        End If

    End Sub
    ''' <summary>
    ''' A caller that is not a Form is stored as a Nothing CallingForm. In both cases the form is
    ''' shown modeless.
    ''' </summary>
    Public Sub ShowForm(ByVal caller As Object) Implements IDataForm.ShowForm
        Dim formCaller As System.Windows.Forms.Form = TryCast(caller, System.Windows.Forms.Form)
        If formCaller IsNot Nothing Then
            Me.CallingForm = formCaller
            MyBase.Show()
        Else
            Me.CallingForm = Nothing
            MyBase.Show()
        End If
    End Sub

    Public Sub ShowForm(ByVal caller As Object, ByVal formMode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.ShowForm
        ' The mode is set before the form is shown so that the first display already reflects it.
        ' If the user declines the mode change, the form is still shown in its previous mode.
        Me.Mode = formMode
        Me.ShowForm(caller)
    End Sub


    ''' <summary>
    ''' Always returns False, and the overload below delegates to it.
    ''' </summary>
    Public Function ValidateData() As Boolean Implements IDataForm.ValidateData
        Return False

    End Function

    Public Function ValidateData(ByVal data As Object) As Boolean Implements IDataForm.ValidateData
        Return Me.ValidateData()
    End Function


    Public Property NodeWritable() As Boolean
        Get
            Return _NodeWritable
        End Get
        Set(ByVal value As Boolean)
            _NodeWritable = value
        End Set
    End Property

#End Region

#Region " Event Processing "

    ''' <summary>
    ''' The grid reuses its editing controls, so the handler is removed before it is added.
    ''' Otherwise each new edit would stack another Validating handler on the same control.
    ''' </summary>
    Private Sub qgPV_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles qgPOPayments.EditingControlShowing
        Dim actl As TELTANORSystem.GUI.Controls.TELTANORAccountClass = TryCast(e.Control, TELTANORSystem.GUI.Controls.TELTANORAccountClass)
        If actl IsNot Nothing Then
            Try
                RemoveHandler actl.Validating, AddressOf HandleAccountClassCellValidating
            Catch ex As Exception
            End Try
            Try
                AddHandler actl.Validating, AddressOf HandleAccountClassCellValidating
            Catch ex As Exception
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Runs only outside nullDataMode and only while the account cell is in pseudo mode. A
    ''' non-blank pseudo-code is resolved to an account class for CurrFY through the server.
    ''' </summary>
    Private Sub HandleAccountClassCellValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If Mode <> DATA_FORM_MODE.nullDataMode Then
            Dim ctl As TELTANORSystem.GUI.Controls.TELTANORAccountClassEditingControl = TryCast(sender, TELTANORSystem.GUI.Controls.TELTANORAccountClassEditingControl)
            If ctl IsNot Nothing Then
                If ctl.PseudoMode Then
                    Dim pseudoCode As String = Trim(ctl.Text)
                    If Not String.IsNullOrEmpty(pseudoCode) Then
                        Dim acctClass As String = GlobalServerCalls.GetResolvedAcctClassFromPseudoCode(_MySocketProxy, UserDiNo, CurrFY, pseudoCode)
                        ' _CurrentGridRow stays -1 unless resolution fails. On failure it holds
                        ' the edited row for tmrGridAcctFocus.
                        _CurrentGridRow = -1
                        If String.IsNullOrEmpty(acctClass) Then
                            MsgBox("That pseudo-code could not be resolved", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Pseudo code resolution failed")
                            Try
                                _CurrentGridRow = ctl.EditingControlRowIndex
                                Me.tmrGridAcctFocus.Enabled = True
                            Catch ex As Exception

                            End Try
                        Else
                            Dim acctStr As String = qacAccount.FormatAcct(acctClass)
                            If Not String.IsNullOrEmpty(acctStr) Then
                                Dim lastRow As Int32 = ctl.EditingControlRowIndex
                                ' The row index is captured before pseudo mode is switched off.
                                ' The formatted account is then written into column 1 of that same
                                ' row. A blank formatted string leaves the cell and the mode
                                ' unchanged.
                                ctl.ToggleAccountMode()
                                Me.qgPOPayments.SetCellValue(1, lastRow, acctStr)
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub tsbSaveandReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSaveandReturn.Click, SaveAndReturnMenuItem.Click
        'if weve saved and closed with no error dont try to save again
        Me.EnableDisableSaveButtons(False)

        Me.DisplayStatus("Validating and saving PO Payments. Please wait...")

        ' Set only for the duration of the save-and-close sequence, and reset afterwards on both
        ' success and failure.
        _ClosingAfterSave = True


        ' A successful save has already changed the mode. The dirty flag is cleared again so that
        ' Close does not prompt about unsaved edits.
        If Me.SaveData Then
            Me.ClearDirtyFlag()
            Me.Close()
        Else
            Me.EnableDisableSaveButtons(True)
        End If

        _ClosingAfterSave = False
    End Sub
    Private Sub tsbSaveandStay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSaveandStay.Click, SaveAndStayMenuItem.Click
        Me.EnableDisableSaveButtons(False)

        Me.DisplayStatus("Validating and saving PO payment. Please wait...")

        If Me.SaveData Then
            Me.ClearDirtyFlag()
        Else
            Me.EnableDisableSaveButtons(True)
        End If
    End Sub
    Private Sub tsbPrintScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintScreen.Click, PrintScreenMenuItem.Click
        ModGlobal.PrintForm(Me)
    End Sub
    Private Sub tsbGridOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbGridOutput.Click, tsmGridOutput.Click
        Me.qgPOPaymentDetail.OutputGrid()
    End Sub

    Private Sub tsbChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbChange.Click, ChangeMenuItem.Click
        ' Entering change mode with _DontReload set skips DisplayData, so the grid keeps its
        ' current contents and selection.
        _DontReload = True
        Mode = DATA_FORM_MODE.ChangeDataMode
        _DontReload = False
    End Sub
    Private Sub tsbInspect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbInspect.Click, InspectMenuItem.Click
        ' With no changed data the form drops straight to nullDataMode. Otherwise the user must
        ' confirm first, and the dirty flag is cleared before the mode change so the Mode setter
        ' does not prompt a second time.
        If Not Me.HasDataChanged Then
            Me.Mode = DATA_FORM_MODE.nullDataMode
            Me.ProcessHideCheckBoxes()
        ElseIf modGlobal.ConfirmChangeOfMode(Me.Mode, DATA_FORM_MODE.nullDataMode) Then
            Me.ClearDirtyFlag()
            Me.Mode = DATA_FORM_MODE.nullDataMode
            Me.ProcessHideCheckBoxes()
        End If
    End Sub
    Private Sub ExitMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitMenuItem.Click
        Me.Close()
    End Sub
    Private Sub tsbDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDelete.Click, DeleteRecordMenuItem.Click
        ' Delete runs only when booVisibleLines is set.
        If Me.booVisibleLines Then
            Me.DeleteData()
        End If
    End Sub
    Private Sub tsbInstaprint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbInstaprint.Click, tsmInstaprint.Click
        Instaprint()
    End Sub

    Private Sub qgPOPayments_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgPOPayments.RowEnter
    End Sub
    Private Sub qgPOPayments_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles qgPOPayments.KeyUp


        ' Ctrl+Enter behaves like a click on column 0 of the current row, which activates that
        ' account line.
        If e.KeyCode = Keys.Enter And e.Control Then
            If Me.qgPOPayments.CurrentRow IsNot Nothing AndAlso Me.qgPOPayments.CurrentRow.Index >= 0 Then
                Try
                    Dim curRow As Int32 = Me.qgPOPayments.CurrentRow.Index
                    Dim args As New DataGridViewCellEventArgs(0, curRow)
                    qgPOPayments_CellClick(sender, args)
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub

    Private Sub qgPOPayments_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles qgPOPayments.CellClick
        Dim rowIndex As Integer = e.RowIndex
        ' Clicks on the column header row give a RowIndex of -1 and are ignored.
        If rowIndex >= 0 Then
            ActivateAccountLine(rowIndex, True)
        End If

    End Sub

#End Region

End Class
