' Holds the change-PO-payment form's state properties and its IDataForm members, and moves data
' between a payment line and the screen in both directions. The caller sets the purchase order,
' account line, vendor, account and payment records, then sets Mode. Setting Mode runs
' SetFormMode, which fixes which controls are editable. DisplayData then fills the screen from
' those records, and GetData reads the controls back into NewPOPaymentRecord for the save.
' CurrSoftwareDate and CurrBatchEnvironment are Shared, so every open instance sees the same
' values. DisplayData dereferences CurrPurchaseOrderRecord and the status strip manager without
' checking them, so both must exist first.
Option Explicit On

Imports System.ComponentModel
Imports TELTANORSystem
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.GUI.ThemeHandling
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations

Partial Public Class frmChangePOPaymentX
    Inherits System.Windows.Forms.Form
    Implements IDataForm

    'IDataForm implementation

#Region "Implementation of IDataForm"

    ''' <summary>
    ''' Shared, and only this class can set it. DisplayData uses it as the default invoice date when
    ''' invoice-date reuse is off or the reuse date is zero.
    ''' </summary>
    Public Shared Property CurrSoftwareDate As DateTime
        Get
            CurrSoftwareDate = _currSoftwareDate
        End Get
        Private Set(value As DateTime)
            _currSoftwareDate = value
        End Set
    End Property

    ''' <summary>
    ''' DisplayData shows this first. When the account is on file and open, the live budget balance
    ''' then replaces it.
    ''' </summary>
    Public Property OriginalBudgetBalance As Double
        Get
            OriginalBudgetBalance = _OriginalBudgetBalance
        End Get
        Set(value As Double)
            _OriginalBudgetBalance = value
        End Set
    End Property

    ''' <summary>
    ''' The form that opened this one (set by ShowForm); its payment list is refreshed after a
    ''' save.
    ''' </summary>
    Public Property CallingForm As Form
        Get
            Return _callingForm
        End Get
        Set(value As Form)
            _callingForm = value
        End Set
    End Property

    ''' <summary>
    ''' Zero-based, and a negative value means no line. It is shown one higher, so 2 displays
    ''' "Current transaction line: 3".
    ''' </summary>
    Public Property CurrTransactionLineIdx As Integer
        Get
            Return _currTransactionLineIdx
        End Get
        Set(value As Integer)
            _currTransactionLineIdx = value
        End Set
    End Property

    ''' <summary>
    ''' Used to find the account info entry and shown padded to four digits, so 7 becomes "0007". In
    ''' add mode it becomes the new record's Line.
    ''' </summary>
    Public Property CurrAccountLineNumber As Integer
        Get
            Return _currAccountLineNumber
        End Get
        Set(value As Integer)
            _currAccountLineNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Setting the purchase order also sets CurrFY from its header year, or the user's year when
    ''' that is missing or not numeric.
    ''' </summary>
    Public Property CurrPurchaseOrderRecord As PurchaseOrderInfo
        Get
            Return _currPurchaseOrderRecord
        End Get
        Set(value As PurchaseOrderInfo)
            _currPurchaseOrderRecord = value
            ' AndAlso short-circuits, so a Nothing record never reaches the header read and falls
            ' back to the user's year.
            If _currPurchaseOrderRecord IsNot Nothing AndAlso IsNumeric(_currPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxYear) Then
                CurrFY = _currPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxYear
            Else
                CurrFY = TELTANORClass.UserYear
            End If
        End Set
    End Property

    Public Property CurrFY As String
        Get
            Return _currFY
        End Get
        Set(value As String)
            _currFY = value
        End Set
    End Property

    ''' <summary>
    ''' In add mode, the last entry's vendor address number becomes the default address.
    ''' </summary>
    Public Property CurrPOPaymentRecords As POManager.POPaymentRecords
        Get
            Return _currPOPaymentRecords
        End Get
        Set(value As POManager.POPaymentRecords)
            _currPOPaymentRecords = value
        End Set
    End Property

    ''' <summary>
    ''' Source of the displayed payment fields in edit and view mode. GetData clones it as the base
    ''' of the saved record in any mode except add.
    ''' </summary>
    Public Property CurrPOPaymentRecord As POManager.POPaymentRecord
        Get
            Return _currPOPaymentRecord
        End Get
        Set(value As POManager.POPaymentRecord)
            _currPOPaymentRecord = value
        End Set
    End Property

    Public Property CurrVendorRecord As GlobalServerCalls.VendorRecord
        Get
            Return _currVendorRecord
        End Get
        Set(value As GlobalServerCalls.VendorRecord)
            _currVendorRecord = value
        End Set
    End Property

    Public Property CurrVendorAddtlAddresses As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord)
        Get
            Return _currVendorAddtlAddresses
        End Get
        Set(value As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord))
            _currVendorAddtlAddresses = value
        End Set
    End Property

    Public Property CurrAccountRecord As GlobalServerCalls.AccountRecord
        Get
            Return _currAccountRecord
        End Get
        Set(value As GlobalServerCalls.AccountRecord)
            _currAccountRecord = value
        End Set
    End Property

    ''' <summary>
    ''' The balance of the account line being paid from.
    ''' </summary>
    Public Property CurrBalance As Double
        Get
            Return _currBalance
        End Get
        Set(value As Double)
            _currBalance = value
        End Set
    End Property

    ''' <summary>
    ''' Shared by every instance; Nothing when the environment could not be read.
    ''' </summary>
    Public Shared Property CurrBatchEnvironment As GlobalServerCalls.BatchEnvironment
        Get
            Return _currBatchEnvironment
        End Get
        Set(value As GlobalServerCalls.BatchEnvironment)
            _currBatchEnvironment = value
        End Set
    End Property

    ''' <summary>
    ''' Set by the owner form; does not raise OverrideModeChanged, so the owner is not notified
    ''' back.
    ''' </summary>
    Public Property OverrideMode As Boolean
        Get
            Return _IsOverrideMode
        End Get
        Set(value As Boolean)
            _IsOverrideMode = value
            ' The override password menu item stays disabled while override is on.
            OverridePWMenuItem.Enabled = Not _IsOverrideMode
            ' The " - Override Mode" suffix is shown only when a row is selected.
            If _IsOverrideMode AndAlso Not Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.ROW_NOT_SELECTED Then
                DisplayMode(Mode, " - Override Mode")
            Else
                DisplayMode(Mode, "")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Ignores its argument and delegates to the parameterless overload.
    ''' </summary>
    Public Function ValidateData(ByVal data As Object) As Boolean Implements IDataForm.ValidateData
        Return ValidateData()
    End Function

    ''' <summary>
    ''' The payment line being built from the screen for the save.
    ''' </summary>
    Public Property NewPOPaymentRecord As POManager.POPaymentRecord
        Get
            Return _newPOPaymentRecord
        End Get
        Set(value As POManager.POPaymentRecord)
            _newPOPaymentRecord = value
        End Set
    End Property

    ''' <summary>
    ''' In change mode, blank the editable amounts so they must be entered again.
    ''' </summary>
    Public Property ResetAmountsInChangeMode As Boolean
        Get
            Return _resetAmountsInChangeMode
        End Get
        Set(value As Boolean)
            _resetAmountsInChangeMode = value
        End Set
    End Property

    Public Property IsLastPaymentLine As Boolean
        Get
            Return _IsLastPaymentLine
        End Get
        Set(value As Boolean)
            _IsLastPaymentLine = value
        End Set
    End Property

    Public Property IsPaymentLinePriorToCFX As Boolean
        Get
            Return _IsPaymentLinePriorToCFX
        End Get
        Set(value As Boolean)
            _IsPaymentLinePriorToCFX = value
        End Set
    End Property

    Public Property AlwaysDisablePaymentFields As Boolean
        Get
            AlwaysDisablePaymentFields = _alwaysDisablePaymentFields
        End Get
        Set(value As Boolean)
            _alwaysDisablePaymentFields = value
        End Set
    End Property

    ''' <summary>
    ''' Only non-blank messages are logged under the form title. The status strip is updated even
    ''' for a blank message, which clears it. A missing strip manager or any error is silently
    ''' skipped.
    ''' </summary>
    Friend Sub DisplayStatus(msg As String) Implements IDataForm.DisplayStatus
        If Trim(msg) <> "" Then AddDisplayedMessage("Change PO Payment", msg)
        Try
            If _SSManager Is Nothing Then Exit Sub
            _SSManager.setStatusMessage(msg)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Appends the mode text to the form name, so the same form in different modes yields distinct
    ''' IDs.
    ''' </summary>
    Public ReadOnly Property ID As String
        Get
            ID = Me.Name & "." & ModeString(Mode)
        End Get
    End Property

    ''' <summary>
    ''' DataObjectChanged is raised only when the flag becomes true. Clearing the flag sends no
    ''' notification.
    ''' </summary>
    Public Property IsDirty As Boolean
        Get
            IsDirty = _isDirty
        End Get
        Set(value As Boolean)
            _isDirty = value
            If value Then
                RaiseEvent DataObjectChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Mode is set first so that SetFormMode has fixed control editability before DisplayData reads
    ''' the Editable flags of the batch, liquidate and payment controls.
    ''' </summary>
    Public Sub DisplayData(data As Object, mode As DATA_FORM_MODE) Implements IDataForm.DisplayData
        Me.Mode = mode
        DisplayData()
    End Sub

    Public Sub DisplayData(data As Object) Implements IDataForm.DisplayData
        DisplayData()
    End Sub

    Public Sub GetData(parms As Object) Implements IDataForm.GetData
        GetData()
    End Sub


#Region "Mode-related members"

    ''' <summary>
    ''' Builds the status strips on first use. Failures are swallowed, so showing the mode never
    ''' throws.
    ''' </summary>
    Private Sub DisplayMode(theMode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE, Optional extraMessage As String = "") Implements IDataForm.DisplayMode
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

    ''' <summary>
    ''' Every assignment reruns SetFormMode, even when the value is unchanged.
    ''' </summary>
    Public Property Mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
        Get
            Mode = _mode
        End Get
        Set(value As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE)
            _mode = value
            SetFormMode()
        End Set
    End Property

#End Region

    Public Property HatchColor As Color
        Get
        End Get
        Set(value As Color)
        End Set
    End Property

#End Region

    ''' <summary>
    ''' The header fields (PO, line, account, vendor, balances, default invoice date) are always
    ''' filled. The Select then decides whether the payment fields follow. In add mode they are
    ''' filled only for a record tagged "A". In edit mode they are always filled. In view mode they
    ''' are filled only when a record exists. Any other mode stops after the header.
    ''' </summary>
    Public Sub DisplayData() Implements IDataForm.DisplayData
        CheckForNotes()

        Dim tempVECode As String

        If CurrTransactionLineIdx < 0 Then
            _SSManager.setUsersecString("")
        Else
            _SSManager.setUsersecString("Current transaction line: " & (CurrTransactionLineIdx + 1).ToString())
        End If
        qlUseTaxAmount.Text = "$0.00"
        ' Locates this line's entry in the PO's account info, which feeds the account class label
        ' below.
        _AIIndex = GetAccountInfoIndex(CurrPurchaseOrderRecord, CurrAccountLineNumber)

        DisplayCurrentBalance()

        qlPONumber.Text = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo & " - " & CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxDesc
        qlReqNum.Text = CurrPurchaseOrderRecord._PurchaseOrder.ReqNumber
        qlLineNum.Text = GetFixedLengthString(CurrAccountLineNumber, 4, "0"c, False)
        qlAccountClass.Text = CurrPurchaseOrderRecord._PurchaseOrder.AccountInfo(_AIIndex).AcctNumber

        ' With no vendor record, the PO header vendor number is shown with a marker, the hold
        ' message is blanked and the lookup button is hidden.
        If CurrVendorRecord Is Nothing Then
            tempVECode = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxVeNo

            qlVendorID.Text = tempVECode & " - * Vendor not on file *"
            lblWithhold.Text = ""
            DisplayStatus("Vendor Information couldn't be obtained. Status choices will be limited.")
            btnVALookup.Visible = False
        Else
            qlVendorID.Text = CurrVendorRecord.Value.No & " - " & CurrVendorRecord.Value.Name
            lblWithhold.Text = CurrVendorRecord.HoldMessage
            qlVendorDeleted.Visible = HPYesNoToBoolean(CurrVendorRecord.Value.Deleted)
            ' The vendor lookup button is offered in every mode except view.
            btnVALookup.Visible = (_mode <> DATA_FORM_MODE.VIEW_DATA_FORM_MODE)
        End If


        qlBudgetBalance.Text = FormatNumericString(OriginalBudgetBalance, "$#,##0.00")

        tempVECode = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxVeAddrNo

        tempVECode = GetFixedLengthString(Trim(tempVECode), 2, "0"c, False)


        ' A non-zero reused invoice date wins only when the reuse preference is on. Otherwise the
        ' shared software date is used.
        If _PrefReuseInvoiceDate AndAlso Not (isZeroDate(ReuseInvoiceDate)) Then
            qdpInvoiceDate.Value = ReuseInvoiceDate
        Else
            qdpInvoiceDate.Value = CurrSoftwareDate
        End If

        ' The label text is picked first. The next block decides visibility: shown when the
        ' account is missing or has status "C".
        If CurrAccountRecord Is Nothing Then
            qlAccountClosed.Text = "Account not on file"
        Else
            qlAccountClosed.Text = "Account is closed"
        End If

        If CurrAccountRecord Is Nothing OrElse CurrAccountRecord.Value.Status = "C" Then
            qlAccountClosed.Visible = True
            qlBudgetBalance.Visible = False
        Else
            qlAccountClosed.Visible = False
            qlBudgetBalance.Visible = True
            ' On success the live balance replaces the OriginalBudgetBalance text. If the lookup
            ' fails, the earlier text stays.
            Try
                Dim theCurrentBalance As Double = GetBudgetBalance(CurrAccountRecord.Value.Acctclass)
                qlBudgetBalance.Text = "Budget balance: $" & FormatNumericString(theCurrentBalance, "#,##0.00")
            Catch ex As Exception

            End Try
        End If

        Dim dt As DateTime

        Select Case Mode
            Case DATA_FORM_MODE.ADD_DATA_FORM_MODE
                ' The default vendor address is the last existing payment's address number, or
                ' "00" when there are no payments.
                If CurrPOPaymentRecords IsNot Nothing _
                AndAlso CurrPOPaymentRecords.POPayments IsNot Nothing _
                AndAlso CurrPOPaymentRecords.POPayments.Length > 0 Then
                    tempVECode = CurrPOPaymentRecords.POPayments(CurrPOPaymentRecords.POPayments.Length - 1).Value.VeAddrNo
                Else
                    tempVECode = "00"
                End If
                SelectItemByTag(qcbVendorAddress, tempVECode)
                ' Only a current record tagged "A" lets add mode go on to the payment fields.
                ' Otherwise the method returns here, before ClearDirtyFlag.
                If CurrPOPaymentRecord IsNot Nothing AndAlso CurrPOPaymentRecord.Value.Tag IsNot Nothing AndAlso CurrPOPaymentRecord.Value.Tag.ToString() = "A" Then

                Else
                    Exit Sub
                End If
            ' Edit mode falls through with no check, so CurrPOPaymentRecord must not be Nothing
            ' here.
            Case DATA_FORM_MODE.EDIT_DATA_FORM_MODE
            Case DATA_FORM_MODE.VIEW_DATA_FORM_MODE
                If CurrPOPaymentRecord Is Nothing Then Exit Sub
            Case Else
                Exit Sub
        End Select

        SelectItemByTag(qcbStatus, CurrPOPaymentRecord.Value.Status)

        dt = CurrPOPaymentRecord.Value.InvDate
        ' A zero date clears the picker rather than displaying the zero date.
        If isZeroDate(dt) Then
            qdpInvoiceDate.ClearDate()
        Else
            qdpInvoiceDate.Value = dt
        End If

        qlAccountClosed.Visible = CurrAccountRecord Is Nothing OrElse CurrAccountRecord.Value.Status = "C"


        dt = CurrPOPaymentRecord.Value.PaymentDueDate
        If isZeroDate(dt) Then
            qdpPaymentDue.ClearDate()

        Else
            qdpPaymentDue.Value = dt
        End If

        qtbDescription.Text = Trim(CurrPOPaymentRecord.Value.InvNo)


        ' A visible batch combo that is not editable is left with no selection. Otherwise, lines
        ' with status "L" or "R" show no batch. Others are matched by the Batch metadata when
        ' present, else by the zero-padded number (12 becomes "0012"), and an unmatched number is
        ' shown with "batch not found".
        If Not qcbBatchNumber.Editable AndAlso qcbBatchNumber.Visible Then
            qcbBatchNumber.SelectedIndex = -1
        ElseIf CurrPOPaymentRecord.Batch IsNot Nothing Then
            If CurrPOPaymentRecord.Value.Status <> "L" AndAlso CurrPOPaymentRecord.Value.Status <> "R" Then
                SelectBatchNumber(CurrPOPaymentRecord.Batch)
                If (qcbBatchNumber.SelectedIndex = -1) Then
                    qcbBatchNumber.Text = GetFixedLengthString(CurrPOPaymentRecord.Value.Batch, 4, "0"c, False) & " - batch not found"
                End If
            End If

        Else
            Try
                If CurrPOPaymentRecord.Value.Status <> "L" AndAlso CurrPOPaymentRecord.Value.Status <> "R" Then
                    SelectItemByString(qcbBatchNumber, GetFixedLengthString(CurrPOPaymentRecord.Value.Batch, 4, "0"c, False), True, True, -1)
                    ' Selecting by string does not go through the user path, so the selection
                    ' handler is invoked directly to run its follow-up work.
                    qcbBatchNumber_SelectedIndexChanged(Nothing, New EventArgs)
                    If (qcbBatchNumber.SelectedIndex = -1) Then
                        qcbBatchNumber.Text = GetFixedLengthString(CurrPOPaymentRecord.Value.Batch, 4, "0"c, False) & " - batch not found"
                    End If
                End If
            Catch ex As Exception

            End Try
        End If

        ' Only editable boxes are blanked. Read-only ones still show the stored amount.
        If ResetAmountsInChangeMode AndAlso qtbLiquidate.Editable Then
            qtbLiquidate.Clear()
        Else
            qtbLiquidate.Text = FormatNumericString(CurrPOPaymentRecord.Value.Liq, "$#,##0.00")
        End If

        If ResetAmountsInChangeMode AndAlso qtbPayment.Editable Then
            qtbPayment.Clear()
        Else
            qtbPayment.Text = FormatNumericString(CurrPOPaymentRecord.Value.Amount, "$#,##0.00")
        End If

        SelectItemByTag(qcbUseTax, CurrPOPaymentRecord.Value.Flag)
        SelectItemByTag(qcb1099, CurrPOPaymentRecord.Value.Pm1099)

        ' The separate-check flag is the first character of DescRfu being "Y". GetData writes back
        ' either "Y" or "".
        If Mid(CurrPOPaymentRecord.Value.DescRfu, 1, 1) = "Y" Then
            qchkSeparateCheck.Checked = True
        Else
            qchkSeparateCheck.Checked = False
        End If

        qcbDiscountFlag.Checked = HPYesNoToBoolean(CurrPOPaymentRecord.Value.DiscountFlag)
        qtbDiscount.Text = FormatNumericString(CurrPOPaymentRecord.Value.DiscountPct, "#,##0.00")
        SelectItemByTag(qcbVendorAddress, CurrPOPaymentRecord.Value.VeAddrNo)
        DisplayUseTaxAmount()

        ClearDirtyFlag()
    End Sub


    ''' <summary>
    ''' Builds NewPOPaymentRecord from the screen and leaves CurrPOPaymentRecord untouched. Amounts
    ''' are signed and use tax is computed after all fields are read.
    ''' </summary>
    Public Sub GetData() Implements IDataForm.GetData
        Dim batchAsInt As Integer = 0


        FormatNumericFields()

        ' Lets the formatting changes and any pending UI events finish before the controls are
        ' read.
        Application.DoEvents()

        _fillOutLiq = True
        _fillOutAmt = True

        ' Add mode starts from a fresh record. Other modes clone the current line, so fields the
        ' screen does not touch carry over.
        If Mode = DATA_FORM_MODE.ADD_DATA_FORM_MODE Then
            NewPOPaymentRecord = New POManager.POPaymentRecord
        Else
            NewPOPaymentRecord = CType(CurrPOPaymentRecord.Clone, POManager.POPaymentRecord)
        End If

        With NewPOPaymentRecord
            .ChangeFlag = True

            With .Value
                ' Identity fields are set only for a new line, from the PO header and the user's
                ' district and year. SeqNo is set to "0" unless the server data type is "MPE".
                If Mode = DATA_FORM_MODE.ADD_DATA_FORM_MODE Then
                    .No = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo

                    .RefDist = TELTANORClass.UserDiNo
                    .RefYear = TELTANORClass.UserYear

                    .ViDi = .RefDist
                    .No = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo
                    .Line = Format(CurrAccountLineNumber, "0000")
                    If CurrVendorRecord IsNot Nothing Then
                        .ViVe = CurrVendorRecord.Value.No
                    End If
                    If EntryPoint._MySocketProxy.ServerDataType <> "MPE" Then
                        .SeqNo = CStr(0)
                    End If
                End If


                ' A zero screen date is stored as the picker's ZERO_DATE constant.
                Dim theDate As DateTime = qdpInvoiceDate.DateOnScreen

                If isZeroDate(theDate) Then
                    .InvDate = TELTANORDateTimePicker2.ZERO_DATE
                Else
                    .InvDate = theDate
                End If


                ' Resetting to Nothing makes theDate the default DateTime. When the due-date
                ' picker is not editable, it is cleared and that default value goes into the zero
                ' check instead of a screen value.
                theDate = Nothing
                If qdpPaymentDue.Editable Then
                    theDate = qdpPaymentDue.DateOnScreen
                Else
                    qdpPaymentDue.ClearDate()
                End If
                If isZeroDate(theDate) Then
                    .PaymentDueDate = TELTANORDateTimePicker2.ZERO_DATE
                Else
                    .PaymentDueDate = theDate
                End If

                .Status = CStr(GetSelectedListItemTag(qcbStatus))
                ' The entry date comes from the software date for the logon fiscal year, not from
                ' the screen.
                theDate = GlobalServerCalls.GetSoftwareDateForLogonFY()
                If isZeroDate(theDate) Then
                    .DateEnt = TELTANORDateTimePicker2.ZERO_DATE
                Else
                    .DateEnt = theDate
                End If
                .InvNo = qtbDescription.Text

                .ViInv = .InvNo

                ' The batch number is 0 unless the combo is editable and visible, batching is on,
                ' and a selected batch parses as an integer. A typed number with no selection
                ' first runs the Validating handler to try to resolve it. Errors are swallowed and
                ' leave whatever value was reached.
                If qcbBatchNumber.Editable AndAlso qcbBatchNumber.Visible Then
                    Try
                        If (qcbBatchNumber.SelectedIndex = -1) AndAlso IsNumeric(qcbBatchNumber.Text) Then
                            Dim ce As New CancelEventArgs
                            qcbBatchNumber_Validating(Nothing, ce)
                        End If
                        If CurrBatchEnvironment.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.NoBatching Then

                            Dim theBatch As GlobalServerCalls.BatchMetaData = TryCast(GetSelectedListItemTag(qcbBatchNumber), GlobalServerCalls.BatchMetaData)

                            If theBatch IsNot Nothing Then
                                Integer.TryParse(theBatch.BatchNumber, batchAsInt)
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                End If
                .Batch = batchAsInt


                ' An editable or add-mode box left blank stores _minDouble rather than 0. A
                ' read-only box is parsed from its displayed text.
                If qtbLiquidate.Editable Or Mode = DATA_FORM_MODE.ADD_DATA_FORM_MODE Then
                    If String.IsNullOrEmpty(Trim(qtbLiquidate.Text)) Then
                        .Liq = _minDouble
                    Else
                        .Liq = ExtractNumericAmountFromDollarAmount(qtbLiquidate.Text)
                    End If

                Else
                    .Liq = ExtractNumericAmountFromDollarAmount(qtbLiquidate.Text)
                End If

                'payment has to come after amount for a po entry, otherwise we would truncate the user's input,
                'since amount could be more than 10 digits

                If qtbPayment.Editable Or Mode = DATA_FORM_MODE.ADD_DATA_FORM_MODE Then
                    If String.IsNullOrEmpty(Trim(qtbPayment.Text)) Then
                        .Amount = _minDouble
                    Else
                        .Amount = ExtractNumericAmountFromDollarAmount(qtbPayment.Text)
                    End If
                End If


                ' The test asks whether the status is a substring of the literal, so each
                ' single-letter code matches only that letter. Status "M" forces both amounts
                ' negative, so 25.00 becomes -25.00. Values already zero or negative are left
                ' alone.
                If .Status IsNot Nothing AndAlso "M".Contains(.Status) Then
                    If .Liq > 0 Then
                        .Liq *= -1
                    End If

                    If .Amount > 0 Then
                        .Amount *= -1
                    End If
                End If

                ' Status "N" zeroes both amounts, overriding whatever was entered.
                If .Status IsNot Nothing AndAlso "N".Contains(.Status) Then
                    .Liq = 0
                    .Amount = 0
                End If

                .Flag = CStr(GetSelectedListItemTag(qcbUseTax))
                .Pm1099 = CStr(GetSelectedListItemTag(qcb1099))
                If qchkSeparateCheck.Checked Then
                    .DescRfu = "Y"
                Else
                    .DescRfu = ""
                End If

                .DiscountFlag = BooleanToHPYesNo(qcbDiscountFlag.Checked, False)

                .DiscountPct = ExtractNumericAmountFromDollarAmount(qtbDiscount.Text)

                .VeAddrNo = CStr(GetSelectedListItemTag(qcbVendorAddress))


                'F,P,M : ok
                'N: clear amounts
                'empty status impossible
                If .Status IsNot Nothing AndAlso Not "FMP".Contains(.Status) Then
                    ' Statuses outside F, M and P carry no use tax. The flag becomes "N", the
                    ' amount and rate become zero, and both object codes become eight zeros.
                    .Flag = "N"
                    .UAmount = 0
                    .UTrate = 0
                    .UOb2 = New String("0"c, 8)
                    .UOb4 = .UOb2
                End If

            End With

            ' Use tax is computed only for F, M and P. It runs last, so it sees the final signed
            ' amounts and the selected use-tax flag.
            If .Value.Status IsNot Nothing AndAlso "FMP".Contains(.Value.Status) Then
                ComputeUTax(NewPOPaymentRecord)
            End If

        End With
    End Sub

#Region "Settings"
    Public Property CurrDefaultDiscountPct As Double
        Get
            CurrDefaultDiscountPct = _currDefaultDiscountPct
        End Get
        Set(value As Double)
            _currDefaultDiscountPct = value
        End Set
    End Property
#End Region


End Class
