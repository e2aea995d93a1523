' Collects the screen's inputs into a payment record and hands it back to the calling
' frmPCL020Info form. GetData builds NewEMRecord, either new in add mode or as a clone of
' CurrEMPaymentRecord, fills it from the controls, then runs ComputeUTax on it. SaveData calls
' GetData and then ValidateData; on success it tags the record "A" or "C" and stores it in
' CurrEMPaymentRecords at CurrTransactionLineIdx or at the end. It then pushes the collection back
' to the caller and copies the caller's balance. ShowForm records the caller, and several property
' setters write directly to labels or, for Mode, reapply the save state.
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports System.Text
Imports System.ComponentModel

Partial Public Class frmChangePCL020
    Inherits System.Windows.Forms.Form
    Implements IDataForm

    '''<summary>
    '''Populates an object with the inputs on the form
    '''</summary>
    '''<remarks>
    ''' This routine assumes that the object is already there (if in add mode) or it is the same one given to the form at ShowForm.
    '''</remarks>
    Public Sub GetData() Implements IDataForm.GetData
        ' lcomboDate is used for the invoice date and again for the payment due date.
        Dim lcomboDate As DateTime
        Dim llZeroDate As Boolean

        Dim llBatchNumber As Integer

        DisplayStatus("Getting Data ...")
        _fillOutLiq = True
        _fillOutAmt = True
        ' Formatting runs before any text box is read below, so the amounts parsed later come from
        ' the formatted text.
        FormatNumericFields()

        ' Modes other than add start from a Clone of CurrEMPaymentRecord, so fields not set below
        ' keep the values of the record being changed.
        If Mode = DATA_FORM_MODE.ADD_MODE Then
            NewEMRecord = New PCL020Manager.EMPaymentRecord
        Else
            NewEMRecord = DirectCast(CurrEMPaymentRecord.Clone(), PCL020Manager.EMPaymentRecord)
        End If

        With NewEMRecord
            .ChangeFlag = True

            With .Value
                ' Key fields (districts, years, payable and vendor numbers) are set only for a new
                ' record; in change mode they come from the clone.
                If Mode = DATA_FORM_MODE.ADD_MODE Then
                    .RefDist = TELTANORClass.UserDiNo

                    If EntryPoint._MySocketProxy.ServerDataType = "MPE" Then
                        .RefYear = LastFY
                    Else
                        .RefYear = LastFY
                    End If

                    If EntryPoint._MySocketProxy.ServerDataType = "MPE" Then
                        .YrNo = CurrFY
                    Else
                        .YrNo = CurrFY
                    End If

                    .DiNo = TELTANORClass.UserDiNo
                    .ViDi = .RefDist
                    ' CurrPayablesRecord must be set before an add; if it is Nothing this line
                    ' throws, and SaveData turns that into a False result.
                    .No = CurrPayablesRecord.Value.No

                    ' With no vendor loaded, ViVe keeps whatever the new record holds by default.
                    If CurrVendorRecord IsNot Nothing Then
                        .ViVe = CurrVendorRecord.Value.No
                    End If

                    ' SeqNo is forced to 0 only for non-MPE servers; an MPE add keeps the new
                    ' record's default.
                    If EntryPoint._MySocketProxy.ServerDataType <> "MPE" Then
                        .SeqNo = 0
                    End If

                End If

                ' Status falls back to an empty string rather than Nothing, which the
                ' "FPR".Contains test further down depends on.
                If GetSelectedListItemTag(qcbStatus) Is Nothing Then
                    .Status = ""
                Else
                    .Status = CStr(GetSelectedListItemTag(qcbStatus))
                End If

                'funky date processing
                lcomboDate = qdpInvoiceDate.DateOnScreen 'combobox date is displaying, need to get the corresponding date object value
                ' A date that isZeroDate reports as zero is stored as the ZERO_DATE constant
                ' instead of the value on screen.
                llZeroDate = isZeroDate(lcomboDate)
                If llZeroDate Then
                    .InvDate = TELTANORDateTimePicker2.ZERO_DATE
                Else
                    .InvDate = lcomboDate
                End If


                ' For a DateTime, Nothing is DateTime.MinValue, so a non-editable due date reaches
                ' isZeroDate as MinValue while the picker itself is cleared.
                lcomboDate = Nothing
                If qdpPaymentDue.Editable Then
                    lcomboDate = qdpPaymentDue.DateOnScreen 'combobox date is displaying, need to get the corresponding date object value
                Else
                    qdpPaymentDue.ClearDate()
                End If

                llZeroDate = isZeroDate(lcomboDate)
                If llZeroDate Then
                    .PaymentDueDate = TELTANORDateTimePicker2.ZERO_DATE
                Else
                    .PaymentDueDate = lcomboDate
                End If

                ' DateEnt is overwritten with the shared software date in every mode, including
                ' changes.
                .DateEnt = CurrSoftwareDate
                .InvNo = qtbDescription.Text

                ' Batch stays 0 unless the combo is editable and visible and the batch environment
                ' has a batch type other than NONE.
                llBatchNumber = 0
                If qcbBatchNumber.Editable AndAlso qcbBatchNumber.Visible AndAlso CurrBatchEnvironment.BatchType <> TELTANOREnumerations.BATCH_TYPE.NONE Then
                    ' Text typed without picking a list item (SelectedIndex -1) whose first four
                    ' characters are numeric is trimmed and padded with "0" to four characters by
                    ' GetFixedLengthString. The matching list entry is then selected so its tag
                    ' can be read.
                    If qcbBatchNumber.SelectedIndex = -1 AndAlso IsNumeric(Mid(qcbBatchNumber.Text, 1, 4)) Then
                        Dim llBatchKey As String = CoreRoutines.GetFixedLengthString(Trim(Mid(qcbBatchNumber.Text, 1, 4)), 4, "0"c, False)
                        If IsItemStringInCombo(qcbBatchNumber, llBatchKey, True, True) Then
                            SelectItemByString(qcbBatchNumber, llBatchKey, True, True, -1)
                        End If
                    End If

                    ' Int32.TryParse sets llBatchNumber to 0 when BatchNumber does not parse, so a
                    ' bad tag still yields batch 0.
                    Dim lBatchMetaData = TryCast(GetSelectedListItemTag(qcbBatchNumber), GlobalServerCalls.BatchMetaData)
                    If lBatchMetaData IsNot Nothing Then
                        Int32.TryParse(lBatchMetaData.BatchNumber, llBatchNumber)
                    End If
                End If

                .Batch = llBatchNumber


                ' Text that is not blank is converted by ExtractNumericAmountFromDollarAmount; the
                ' payment box below follows the same rule.
                If String.IsNullOrEmpty(Trim(qtbLiquidate.Text)) Then 'really the only time the whole thing is empty is when the value needs to be null in database
                    .Liq = _minDouble
                Else
                    .Liq = ExtractNumericAmountFromDollarAmount(qtbLiquidate.Text)
                End If

                If String.IsNullOrEmpty(Trim(qtbPayment.Text)) Then 'really the only time the whole thing is empty is when the value needs to be null in database
                    .Amount = _minDouble
                Else
                    .Amount = ExtractNumericAmountFromDollarAmount(qtbPayment.Text)
                End If

                If GetSelectedListItemTag(qcbUseTax) Is Nothing Then
                    .Flag = ""
                Else
                    .Flag = CStr(GetSelectedListItemTag(qcbUseTax))
                End If

                ' CStr of a Nothing tag gives Nothing, hence the reset to an empty string.
                .Em1099 = CStr(GetSelectedListItemTag(qcb1099))
                If .Em1099 Is Nothing Then
                    .Em1099 = ""
                End If

                .DiscountFlag = BooleanToHPYesNo(qcbDiscountFlag.Checked, False)
                ' The discount percent is parsed with the same dollar-amount extractor as the
                ' amounts.
                .DiscountPct = ExtractNumericAmountFromDollarAmount(qtbDiscount.Text)
                .VeAddrNo = UcVendorDisplay1.VendorAddress

                ' A blank payment keeps the _minDouble sentinel only when Status is a substring of
                ' "FPR", which includes the empty string. For example, Status "P" keeps the
                ' sentinel while Status "X" sets Amount to 0. Liq is never reset here.
                If (Not "FPR".Contains(.Status)) AndAlso _
                        .Amount = _minDouble Then
                    .Amount = 0
                End If

                ' Left-pads the reconciliation text with zeros to eight characters: "123" gets
                ' StrDup(5, "0") and becomes "00000123".
                .ReconObject = StrDup(8 - txtRecon.Text.Length, "0") & txtRecon.Text


            End With

            ' Use tax is computed only after every field above is set, so it sees the final flag
            ' and amount.
            ComputeUTax(NewEMRecord)
        End With

    End Sub

    ''' <summary>
    ''' parms is ignored; the overload behaves like the parameterless GetData.
    ''' </summary>
    Public Sub GetData(ByVal parms As Object) Implements IDataForm.GetData
        Call GetData()
    End Sub

    Public Property CurrDefaultReconObject As String
        Get
            Return _currDefaultReconObject
        End Get
        Set(ByVal value As String)
            _currDefaultReconObject = value
        End Set
    End Property

    Public Property CurrEMPaymentRecord As PCL020Manager.EMPaymentRecord
        Get
            Return _currEMPaymentRecord
        End Get
        Set(ByVal value As PCL020Manager.EMPaymentRecord)
            _currEMPaymentRecord = value

            ' Besides storing the record, the setter rebuilds the original use-tax summary (flag,
            ' rate with "%", amount formatted "#,##0.00" with "$"). The label is cleared first so
            ' Nothing leaves it empty.
            qlOriginalDetails.Text = ""
            If value IsNot Nothing Then
                Dim lEpPayment = value.Value

                Dim lUTRate = lEpPayment.UTrate
                Dim lUTax = lEpPayment.Flag
                Dim lUAmount = lEpPayment.UAmount

                Dim lString As New StringBuilder(100)
                lString.AppendLine("Original Use Tax:")
                lString.Append("Flag: ")
                lString.AppendLine(lUTax)
                lString.Append("Rate: ")
                lString.AppendLine(lUTRate.ToString & "%")
                lString.Append("Amount: ")
                lString.Append("$" & FormatNumericString(lUAmount, "#,##0.00"))


                qlOriginalDetails.Text = lString.ToString
            End If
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

    Public Property CurrPayablesRecord As PCL010Manager.PayablesDetail
        Get
            Return _currPayablesRecord
        End Get
        Set(ByVal value As PCL010Manager.PayablesDetail)
            _currPayablesRecord = value
            ' Clearing the payable record also blanks its two labels; otherwise they show "number
            ' - description" and the PO number.
            If value Is Nothing Then
                qlPayableNumber.Text = ""
                qlPONumber.Text = ""
            Else
                qlPayableNumber.Text = value.Value.No & " - " & value.Value.Desc
                qlPONumber.Text = value.Value.PoNo
            End If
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

    Public Property FormattedAcctClass As String
        Get
            Return _FormattedAcctClass
        End Get
        Set(ByVal value As String)
            _FormattedAcctClass = value
            qlAccountClass.Text = _FormattedAcctClass
        End Set
    End Property

    Public Property VendorMessage As String
        Get
            Return _VendorMessage
        End Get
        Set(ByVal value As String)
            _VendorMessage = value
            lblWithhold.Text = _VendorMessage
        End Set
    End Property

    ''' <summary>
    ''' Shared, so one software date serves every instance of the form and feeds DateEnt in GetData.
    ''' </summary>
    Public Shared Property CurrSoftwareDate As Date
        Get
            Return _currSoftwareDate
        End Get
        Set(ByVal value As Date)
            _currSoftwareDate = value
        End Set
    End Property

    Public Property HatchColor As System.Drawing.Color = Color.White

    Public ReadOnly Property ID As String
        Get
            ' Combining the form name with the mode string gives the same form a different ID in
            ' each mode.
            Return Me.Name & "." & ModeString(Mode)
        End Get
    End Property

    Public Property IsDirty As Boolean
        Get
            Return _isDirty
        End Get
        Set(ByVal value As Boolean)
            _isDirty = value
            ' DataObjectChanged is raised only when the flag becomes True; clearing it raises
            ' nothing.
            If value Then RaiseEvent DataObjectChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Public Property LastFY As String
        Get
            Return _lastFY
        End Get
        Set(value As String)
            _lastFY = value
        End Set
    End Property

    Public Property Mode As DATA_FORM_MODE
        Get
            Return _mode
        End Get
        Set(ByVal value As DATA_FORM_MODE)
            _mode = value
            ' Assigning Mode immediately reapplies the save-button state through SetFormMode.
            SetFormMode()
        End Set
    End Property

    ''' <summary>
    ''' Call this method to save the data displayed in the form
    ''' </summary>
    ''' <returns>
    ''' True if successful
    ''' False if the save was not successful.
    ''' </returns>
    ''' <remarks>It is assumed that the data displayed for editing or addition has already gone through ValidateData</remarks>
    Public Function SaveData() As Boolean Implements IDataForm.SaveData
        Try
            ' Save is turned off while saving; the Finally block sets Me.Enabled True on every
            ' exit, including a failed validation and an exception.
            EnableSave(False)
            GetData()

            ' GetData runs before ValidateData, so NewEMRecord is rebuilt even when validation
            ' then fails.
            If Not ValidateData() Then
                Return False
            End If

            DisplayStatus("Saving ...")
            ' DoEvents lets the "Saving ..." status paint before the work continues.
            Application.DoEvents()

            If Mode = DATA_FORM_MODE.ADD_MODE Then

                NewEMRecord.Value.Tag = "A"

                If CurrEMPaymentRecords Is Nothing Then
                    CurrEMPaymentRecords = New PCL020Manager.EMPaymentRecords
                End If

                'need to save the new EM record on the main screen...
                'if the added record was replacing a record that wasn't saved yet (the Change flag is True and the tag is A), then replace the record
                'otherwise add a new record (if there are no records yet, make this be the first one).
                If String.IsNullOrEmpty(Trim(NewEMRecord.Value.VeAddrNo)) Then
                    ' A blank vendor address number is stored as "00"; the change branch does the
                    ' same.
                    NewEMRecord.Value.VeAddrNo = "00"
                End If

                ' An edited record that was itself an unsaved add (tag "A") with a valid line
                ' index is replaced in place. Otherwise a missing array gets one element, or the
                ' array grows by one: a length of 3 becomes 4 with the new record at index 3.
                If (CurrEMPaymentRecord IsNot Nothing AndAlso CurrEMPaymentRecord.Value.Tag IsNot Nothing AndAlso CurrEMPaymentRecord.Value.Tag.ToString = "A") AndAlso CurrTransactionLineIdx >= 0 Then
                    CurrEMPaymentRecords.EMPayments(CurrTransactionLineIdx) = NewEMRecord
                ElseIf CurrEMPaymentRecords.EMPayments Is Nothing Then
                    ReDim CurrEMPaymentRecords.EMPayments(0)
                    CurrEMPaymentRecords.EMPayments(0) = NewEMRecord
                    If CallingForm IsNot Nothing Then DirectCast(CallingForm, frmPCL020Info).CurrEMPaymentRecords = CurrEMPaymentRecords
                Else
                    Dim llTL As Integer = CurrEMPaymentRecords.EMPayments.Length
                    ReDim Preserve CurrEMPaymentRecords.EMPayments(llTL)
                    CurrEMPaymentRecords.EMPayments(llTL) = NewEMRecord
                End If

                If CallingForm IsNot Nothing Then
                    ' The caller gets the updated collection and redraws with -1 for an add, then
                    ' its recomputed balance is copied back and shown here.
                    DirectCast(CallingForm, frmPCL020Info).CurrEMPaymentRecords = CurrEMPaymentRecords
                    DirectCast(CallingForm, frmPCL020Info).DisplayEMRecords(-1)
                    CurrBalance = DirectCast(CallingForm, frmPCL020Info).CurrBalance
                    DisplayCurrentBalance()
                End If

            ElseIf Mode = DATA_FORM_MODE.CHANGE_MODE Then

                'need to save the changed EM record on the main screen...
                'replace the record altered with the data entered 
                NewEMRecord.Value.Tag = "C"

                If String.IsNullOrEmpty(Trim(NewEMRecord.Value.VeAddrNo)) Then
                    NewEMRecord.Value.VeAddrNo = "00"
                End If

                ' Change mode expects CurrEMPaymentRecords and CurrTransactionLineIdx to point at
                ' the edited line; an out-of-range index or a Nothing collection ends in the Catch
                ' and a False result.
                CurrEMPaymentRecords.EMPayments(CurrTransactionLineIdx) = NewEMRecord

                If CallingForm IsNot Nothing Then
                    DirectCast(CallingForm, frmPCL020Info).CurrEMPaymentRecords = CurrEMPaymentRecords
                    DirectCast(CallingForm, frmPCL020Info).DisplayEMRecords(CurrTransactionLineIdx)
                    CurrBalance = DirectCast(CallingForm, frmPCL020Info).CurrBalance
                    DisplayCurrentBalance()
                End If
            End If

            Return True

        Catch ex As Exception
            Return False
        Finally
            Me.Enabled = True
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Call this method to save the data displayed in the form
    ''' </summary>
    ''' <returns>
    ''' True if successful
    ''' False if the save was not successful.
    ''' </returns>
    ''' <remarks>It is assumed that the data displayed for editing or addition has already gone through ValidateData</remarks>
    Public Function SaveData(ByVal data As Object) As Boolean Implements IDataForm.SaveData
        Return SaveData()
    End Function

    Public Sub SetDirtyFlag() Implements IDataForm.SetDirtyFlag
        ' The form is marked dirty only once loaded, outside view mode, while not closing and not
        ' skipping validation.
        If _FormLoaded AndAlso Mode <> DATA_FORM_MODE.VIEW_MODE AndAlso Not _FormIsClosing AndAlso Not _SkipValidation Then
            IsDirty = True
            ' The "*" marker is written only when a status strip manager exists and its strip has
            ' a "tsiDirty" item.
            If _SSManager IsNot Nothing AndAlso _SSManager.UpperStatusStrip.Items.ContainsKey("tsiDirty") Then
                _SSManager.UpperStatusStrip.Items("tsiDirty").Text = "*"
            End If
        End If

    End Sub

    Public Sub SetFormMode() Implements IDataForm.SetFormMode
        SetFormMode(Mode)
    End Sub

    Public Sub SetFormMode(ByVal themode As DATA_FORM_MODE) Implements IDataForm.SetFormMode
        DisplayMode(themode, "")

        ' Add and change modes enable saving and view mode disables it; any other mode leaves the
        ' save state unchanged.
        Select Case themode
            Case DATA_FORM_MODE.ADD_MODE
                EnableSave(True)

            Case DATA_FORM_MODE.CHANGE_MODE
                EnableSave(True)


            Case DATA_FORM_MODE.VIEW_MODE
                EnableSave(False)
        End Select
    End Sub

    Public Sub ShowForm(ByVal caller As Object) Implements IDataForm.ShowForm
        Dim lcallForm As Form
        lcallForm = TryCast(caller, Form)
        Try
            If lcallForm IsNot Nothing Then
                _callingForm = lcallForm
                ' An already visible form is only brought to the front, so EnableDueDateByBatch
                ' runs only on the first show with an owning form.
                If MyBase.Visible Then
                    MyBase.BringToFront()
                Else
                    MyBase.Show(lcallForm)

                    EnableDueDateByBatch()
                End If
            Else
                _callingForm = Nothing
                If MyBase.Visible Then
                    MyBase.BringToFront()
                Else
                    MyBase.Show()
                End If
            End If

        Catch ex As Exception
            ' Throw without an argument rethrows the exception with its original stack trace.
            Throw
        End Try

    End Sub


    Public Sub ShowForm(ByVal caller As Object, ByVal mode As DATA_FORM_MODE) Implements IDataForm.ShowForm
        ' Mode is set first so SetFormMode runs before the form is shown.
        Me.Mode = mode
        Call ShowForm(caller)
    End Sub

End Class
