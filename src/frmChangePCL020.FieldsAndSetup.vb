' Lets a user add, change or look at one payment line against a payable, showing the payable,
' vendor, account and balances and offering batch, use tax, 1099 and payment action choices. Setup
' runs in layers: the shared constructor fixes the software date, the plain constructor builds and
' clears the controls, the mode constructor stores the mode, and the full constructor fills
' labels, stores the passed records, then fills the drop-downs. The drop-down fillers read Mode,
' CurrPayablesRecord, CurrEMPaymentRecords and CurrVendorRecord, so those must be set before they
' run. ComputeUTax derives use tax fields from a flag, server defaults and vendor rates, and
' PopulateUseTaxFlags uses it to preview the rate shown for each flag.
Imports System.ComponentModel
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.Databases
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORClasses
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.QSSNETBase.OpenFormsManager

Partial Public Class frmChangePCL020
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region "Events"
    Public Shadows Event DataFormClosed As IDataForm.DataFormClosedEventHandler Implements IDataForm.DataFormClosed
    Public Shadows Event DataFormClosing As IDataForm.DataFormClosingEventHandler Implements IDataForm.DataFormClosing
    Public Shadows Event DataFormShown As IDataForm.DataFormShownEventHandler Implements IDataForm.DataFormShown
    Public Shadows Event DataObjectChanged As IDataForm.DataObjectChangedEventHandler Implements IDataForm.DataObjectChanged
#End Region

#Region "Member Variable decls"
    ''' <summary>
    ''' Shared fields are set once, the first time the class is used, so the software date and both
    ''' writability checks are captured then and shared by every later instance of this form.
    ''' </summary>
    Private Shared _currSoftwareDate As Date = GlobalServerCalls.GetSoftwareDateForLogonFY()
    ''' <summary>
    ''' Shared and assigned only when a calling form exists, so an instance opened without one keeps
    ''' whatever value an earlier instance left here.
    ''' </summary>
    Private Shared _IsOverrideMode As Boolean = False
    Private Shared _ApplicationWritable As Boolean = SystemSecurityManager.IsApplicationWritable()
    Private Shared _NodeWritable As Boolean = SystemSecurityManager.IsNodeWritable("CL")
    Private Shared _BudgetTypeFlagCL As String = "W"
    Private _minDouble As Double = Double.MinValue
    Private _currBalance As Double = 0.0F
    Private _FormattedAcctClass As String = ""
    Private _VendorMessage As String = ""

    ''' <summary>
    ''' Set once the user dismisses the note; the note then stays hidden.
    ''' </summary>
    Private _SettingDontShowMsg2 As Boolean

    ''' <summary>
    ''' The Inherit Address From Setup choice, kept for the session.
    ''' </summary>
    Friend Shared frmChangePCL020InheritAddressFromSetup As Boolean
    ''' <summary>
    ''' A form built only with the parameterless constructor stays in Delete_Mode;
    ''' PopulatePaymentActions then lists just the current line's status.
    ''' </summary>
    Private _mode As TELTANOREnumerations.DATA_FORM_MODE = TELTANOREnumerations.DATA_FORM_MODE.Delete_Mode
    ''' <summary>
    ''' Changing and deleting both need the application and the "CL" node to be writable, using the
    ''' shared values captured at class load.
    ''' </summary>
    Private _isChangeModeAllowed As Boolean = _ApplicationWritable And _NodeWritable
    Private _isDeleteAllowed As Boolean = _ApplicationWritable And _NodeWritable
    Private _fillOutLiq As Boolean = False
    Private _fillOutAmt As Boolean = False
    Private _SaveEnabled As Boolean = True
    Private _FormCaption As String = "Inspect Payable "
#End Region

#Region "Constructors, New, Load, Activate - Initializers and Form Manipulation "
    ''' <summary>
    ''' In VB the shared field initializers run before this body, so the server date has already
    ''' been fetched; a zero date from the server is replaced with today.
    ''' </summary>
    Shared Sub New()
        If modGlobal.isZeroDate(CurrSoftwareDate) Then
            CurrSoftwareDate = Date.Today
        End If
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        _FormInitialized = True
        ' Icons, status strips and both clearing steps touch controls, so they must come after
        ' InitializeComponent.
        SetupIcons()

        SetUpStatusStrips()

        ClearDatesOnForm(Me)
        ClearForm()

        ' Any failure while setting up the budget check option is swallowed, so the form still
        ' opens.
        Try
            PCL020Manager.SetupBudgetCheckReqdCAFMACProgOption()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Chains to the parameterless constructor so the controls exist before SetFormMode adjusts
    ''' them for the given mode.
    ''' </summary>
    Public Sub New(ByVal mode As TELTANOREnumerations.DATA_FORM_MODE)
        Me.New()

        ' Set the mode based on input
        _mode = mode
        SetFormMode(mode)
    End Sub

    ''' <summary>
    ''' Fills the display from the passed records, then fills the drop-downs, applies the mode and
    ''' finally posts at most one payment-limit status message.
    ''' </summary>
    Public Sub New(ByVal transactionLineIdx As Integer, ByVal mode As TELTANOREnumerations.DATA_FORM_MODE, ByVal PayablesRecord As PCL010Manager.PayablesDetail,
                   ByVal EMRecs As PCL020Manager.EMPaymentRecords, ByRef EMRecord As PCL020Manager.EMPaymentRecord, ByVal vendorRec As GlobalServerCalls.VendorRecord,
                   ByVal vendorAddlAddresses As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord), ByVal accountRecord As GlobalServerCalls.AccountRecord,
                   ByVal accountBalance As Double, ByVal ipCurrFY As String, ByVal ipLastFY As String, ByVal FormattedAcctClass As String,
                   ByVal VendorMessage As String, ByVal VendorNumber As String)

        Me.New(mode)

        If Me.CallingForm IsNot Nothing Then
            ' DirectCast throws if the calling form is not a frmPCL020Info, so this constructor
            ' only works when opened from that form or from none.
            _IsOverrideMode = DirectCast(Me.CallingForm, frmPCL020Info).IsOverrideMode
        End If

        ' CurrFY must be set before the batch environment lookup, the recon object lookup and
        ' Populate1099Flags, which all use it.
        CurrFY = ipCurrFY
        LastFY = ipLastFY

        '1.display information passed in on the screen
        qlPayableNumber.Text = PayablesRecord.Value.No & " - " & PayablesRecord.Value.Desc
        qlPONumber.Text = PayablesRecord.Value.PoNo

        'Using our Formatted Account Class.. 
        qlAccountClass.Text = FormattedAcctClass

        ' 2. if the vendor exists, display their 
        If vendorRec Is Nothing Then
            ' With no vendor record, the passed VendorNumber is shown with a placeholder name.
            qlVendorID.Text = VendorNumber & " - " & "<vendor not found>"
        Else
            qlVendorID.Text = vendorRec.Value.No & " - " & vendorRec.Value.Name
        End If

        Try
            ' Only the first environment returned is used; an empty result throws on (0) and is
            ' caught like a server failure, leaving Nothing.
            CurrBatchEnvironment = GlobalServerCalls.GetBatchEnvironments(EntryPoint._MySocketProxy, New GlobalServerCalls.GetBatchEnvironmentParms(TELTANORClass.UserDiNo, CurrFY, False))(0)
        Catch ex As Exception
            CurrBatchEnvironment = Nothing
        End Try
        ' Runs right after the lookup so the batch controls' visibility matches the environment
        ' before the batch list is filled.
        EnforceBatchEnvironment()

        CurrDefaultReconObject = GlobalServerCalls.GetDefaultReconObject(EntryPoint._MySocketProxy, TELTANORClass.UserDiNo, GetFullYear(CurrFY))

        '3. set up the 'detail' global variable and give the transaction line index an lineNumber on the screen
        CurrTransactionLineIdx = transactionLineIdx

        'If we are in ADD mode just set the lineNumber to add(it calculates the transaction number when writing the record). If we are passed an index, add '1' for display purposes.. 
        If _mode = TELTANOREnumerations.DATA_FORM_MODE.Add_Mode Then
            qlLineNum.Text = "add"
        ElseIf CurrTransactionLineIdx >= 0 Then
            qlLineNum.Text = (CurrTransactionLineIdx + 1).ToString()
        Else
            qlLineNum.Text = ""
        End If

        CurrPayablesRecord = PayablesRecord
        CurrEMPaymentRecords = EMRecs
        CurrEMPaymentRecord = EMRecord
        CurrVendorRecord = vendorRec
        lblWithhold.Text = VendorMessage
        CurrAccountRecord = accountRecord

        ' The message text is chosen first and its visibility below: a missing account reads
        ' "Account not on file", any other account reads "Account is closed".
        If CurrAccountRecord Is Nothing Then
            qlAccountClosed.Text = "Account not on file"
        Else
            qlAccountClosed.Text = "Account is closed"
        End If

        '  show a message of the following would cause an invalid entry: the account doesn't exist, is closed [C].. 
        If CurrAccountRecord Is Nothing OrElse CurrAccountRecord.Value.Status = "C" Then
            qlAccountClosed.Visible = True
            qlBudgetBalance.Visible = False
        Else
            qlAccountClosed.Visible = False
            qlBudgetBalance.Visible = True
            Try
                Dim budgetBalance As Double = GetBudgetBalance(CurrAccountRecord.Value.Acctclass)
                qlBudgetBalance.Text = "Budget balance: $" & modGlobal.FormatNumericString(budgetBalance, "#,##0.00")
            Catch ex As Exception

            End Try
        End If

        ' CurrBalance must be set before DisplayCurrentBalance, which formats it.
        CurrBalance = accountBalance

        DisplayCurrentBalance()
        ' These fillers rely on the batch environment, vendor, payable and payment records and
        ' Mode set above.
        PopulateBatchesDropDown()
        PopulateUseTaxFlags()
        PopulatePaymentActions()
        Populate1099Flags()

        _maxliq = MaxLiquidatable()
        ' For example, a maximum of 1500 shows as "Max Liquidatable = $1,500.00".
        qlMaxLiq.Text = "Max Liquidatable = " & Format(_maxliq, "$#,##0.00")

        ' Reapplied without an argument now that the records and lists are loaded.
        SetFormMode()

        ' The checks run from most to least severe and each exits, so only one message shows; if
        ' MAX_PAYMENT_LINES were 10 with 8 payments above the warning level, the warning would
        ' read "(2 to go!)".
        If Mode = TELTANOREnumerations.DATA_FORM_MODE.Add_Mode Then
            If CurrEMPaymentRecords IsNot Nothing AndAlso CurrEMPaymentRecords.EMPayments IsNot Nothing Then
                If CurrEMPaymentRecords.EMPayments.Length >= MAX_PAYMENT_LINES_PLUS_ONE Then
                    DisplayStatus("No more payments allowed on this account line")
                    Exit Sub
                End If
                If CurrEMPaymentRecords.EMPayments.Length = MAX_PAYMENT_LINES Then
                    DisplayStatus("This is the last payment - only 'C'lose, 'F'inal, or 'L'iquidate is allowed")
                    Exit Sub
                End If
                If CurrEMPaymentRecords.EMPayments.Length > MAX_PAYMENT_LINES_WARNING_LEVEL Then
                    DisplayStatus("Warning: You are close to the max of " & MAX_PAYMENT_LINES.ToString & " transactions (" & (MAX_PAYMENT_LINES - CurrEMPaymentRecords.EMPayments.Length).ToString & " to go!)")
                    Exit Sub
                End If
            End If
        ElseIf Mode = TELTANOREnumerations.DATA_FORM_MODE.Change_Mode Then
            If CurrEMPaymentRecords IsNot Nothing AndAlso CurrEMPaymentRecords.EMPayments IsNot Nothing Then
                ' If this is the last transaction, only close is allowed
                If CurrTransactionLineIdx = MAX_PAYMENT_LINES Then  ' we're trying to change line max
                    DisplayStatus("This is the last payment - only 'C'lose, 'F'inal, or 'L'iquidate is allowed")
                    Exit Sub
                End If

            End If

        End If
    End Sub

#End Region

#Region "Form Display Functions (bottom part of screen)" ' this region may run to LoadDetail routine - form manip stuff

    Private Sub Instaprint()
        MsgBox("Under development", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' The batch number is made into a four-character string with "0" as filler so it can match the
    ''' BatchMetaData.BatchNumber tags in the combo.
    ''' </summary>
    Private Sub SelectBatchNumber(ByVal theBatch As GlobalServerCalls.BatchRecord)
        Dim strBatchNumber As String

        strBatchNumber = CoreRoutines.GetFixedLengthString(theBatch.Value.No, 4, "0"c, False)
        If String.IsNullOrEmpty(strBatchNumber) Then
            qcbBatchNumber.SelectedIndex = -1
            Exit Sub
        End If

        With qcbBatchNumber
            ' Items without a BatchMetaData tag are skipped; with no match the selection is
            ' cleared to -1.
            For n = 0 To .ListCount - 1
                Dim batchMD As GlobalServerCalls.BatchMetaData = TryCast(.ListItemTag(n), GlobalServerCalls.BatchMetaData)
                If batchMD IsNot Nothing Then
                    If strBatchNumber = batchMD.BatchNumber Then
                        .SelectedIndex = n
                        Exit Sub
                    End If
                End If
            Next n
            .SelectedIndex = -1
        End With
    End Sub

    ''' <summary>
    ''' Non-numeric input exits and leaves the current selection alone, unlike a number with no
    ''' match, which clears it; "012" parses to 12 and matches the same item as the record overload
    ''' would.
    ''' </summary>
    Private Sub SelectBatchNumber(ByVal theBatchNo As String)
        Dim intConvertedBatchNo As Integer
        Dim strBatchNumber As String

        If Not Integer.TryParse(theBatchNo, intConvertedBatchNo) Then Exit Sub
        strBatchNumber = CoreRoutines.GetFixedLengthString(intConvertedBatchNo, 4, "0"c, False)
        If String.IsNullOrEmpty(strBatchNumber) Then
            qcbBatchNumber.SelectedIndex = -1
            Exit Sub
        End If

        With qcbBatchNumber
            For n = 0 To .ListCount - 1
                Dim batchMD As GlobalServerCalls.BatchMetaData = TryCast(.ListItemTag(n), GlobalServerCalls.BatchMetaData)
                If batchMD IsNot Nothing Then
                    If strBatchNumber = batchMD.BatchNumber Then
                        .SelectedIndex = n
                        Exit Sub
                    End If
                End If
            Next n
            .SelectedIndex = -1
        End With
    End Sub

    Private Sub DisplayCurrentBalance()
        ' A formatting failure is swallowed and leaves the previous text; for example 1234.5 shows
        ' as "$1,234.50".
        Try
            qtbAcctBal.Text = "$" & modGlobal.FormatNumericString(CurrBalance, "#,##0.00")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fills the status combo from the user's allowed payment actions, with different rules for
    ''' Add, Change and Delete modes.
    ''' </summary>
    Private Sub PopulatePaymentActions()
        Dim thePaymentActions As UserSecurityManager.PaymentAction()
        Dim AllowedValue As Boolean

        thePaymentActions = UserSecurityManager.USERSEC_PCL020.PaymentActions
        With qcbStatus
            .Clear()
            If thePaymentActions IsNot Nothing AndAlso thePaymentActions.Length > 0 Then
                ' The current status starts as the payable's own status and is replaced by each
                ' payment whose status is in "CFLPR", so the last such payment in array order
                ' wins.
                Dim strCurrStatus As String = CurrPayablesRecord.Value.Status
                If CurrEMPaymentRecords IsNot Nothing AndAlso CurrEMPaymentRecords.EMPayments IsNot Nothing Then
                    For Each empr As PCL020Manager.EMPaymentRecord In CurrEMPaymentRecords.EMPayments
                        Dim empr_Status As String = empr.Value.Status
                        ' Contains does a substring test, so an empty status also matches and
                        ' makes the current status "".
                        If empr_Status IsNot Nothing AndAlso "CFLPR".Contains(empr_Status) Then
                            strCurrStatus = empr_Status
                        End If
                    Next
                End If
                ' The IsNullOrEmpty test is needed because "CF".Contains("") is true; an allowed
                ' action is dropped only when the current status is C or F and the action is C, F,
                ' P or R. For example, with status "F", action "P" is dropped but "L" is listed.
                If Mode = TELTANOREnumerations.DATA_FORM_MODE.Add_Mode Then
                    For Each paymentAction As UserSecurityManager.PaymentAction In thePaymentActions
                        AllowedValue = paymentAction.IsAllowed
                        If AllowedValue Then
                            If Mode = TELTANOREnumerations.DATA_FORM_MODE.Add_Mode Then
                                ' Add disallowed payment actions based on existing statuses and payAction values
                                If String.IsNullOrEmpty(strCurrStatus) OrElse Not "CF".Contains(strCurrStatus) OrElse Not "CFPR".Contains(paymentAction.ActionCode) Then
                                    ' limit the choices if we are at the payment limit
                                    If CurrEMPaymentRecords IsNot Nothing AndAlso CurrEMPaymentRecords.EMPayments IsNot Nothing Then
                                        ' At exactly MAX_PAYMENT_LINES payments only C, F and L
                                        ' remain; at MAX_PAYMENT_LINES_PLUS_ONE or more nothing is
                                        ' added.
                                        If _currEMPaymentRecords.EMPayments.Length = MAX_PAYMENT_LINES Then
                                            ' if we're at the max we can do only C, F or L
                                            If Not "CFL".Contains(paymentAction.ActionCode) Then Continue For
                                        ElseIf _currEMPaymentRecords.EMPayments.Length >= MAX_PAYMENT_LINES_PLUS_ONE Then
                                            ' if we're past max we can't do anything
                                            Continue For
                                        End If
                                    End If
                                    Dim optText As String = String.Concat(paymentAction.ActionCode, " - ", paymentAction.ActionName)
                                    Dim optValue As String = paymentAction.ActionCode
                                    .AddItem(optText, optValue)
                                End If
                            End If
                        End If
                    Next
                ElseIf Mode = TELTANOREnumerations.DATA_FORM_MODE.Change_Mode Then
                    ' An allowed action is listed unless there are MAX_PAYMENT_LINES_PLUS_ONE or
                    ' more payments, a current record and a full payment list, and the action is
                    ' not C, F or L.
                    For Each paymentAction As UserSecurityManager.PaymentAction In thePaymentActions
                        AllowedValue = paymentAction.IsAllowed
                        If AllowedValue Then
                            ' not sure why we're checking the payment records
                            If CurrEMPaymentRecord Is Nothing OrElse
                                    CurrEMPaymentRecords Is Nothing OrElse
                                    CurrEMPaymentRecords.EMPayments Is Nothing OrElse
                                    CurrEMPaymentRecords.EMPayments.Length < MAX_PAYMENT_LINES_PLUS_ONE OrElse
                                    "CFL".Contains(paymentAction.ActionCode) Then
                                Dim optText As String = String.Concat(paymentAction.ActionCode, " - ", paymentAction.ActionName)
                                Dim optValue As String = paymentAction.ActionCode
                                .AddItem(optText, optValue)
                            End If
                        End If
                    Next
                ElseIf Mode = TELTANOREnumerations.DATA_FORM_MODE.Delete_Mode Then
                    ' Only the current line's own status is listed, once, when the combo is empty;
                    ' any failure leaves the list empty.
                    Try
                        Dim currStatus As String = ""
                        If CurrEMPaymentRecord IsNot Nothing AndAlso CurrEMPaymentRecord.Value.Status IsNot Nothing Then
                            If qcbStatus.Items.Count = 0 Then
                                currStatus = CurrEMPaymentRecord.Value.Status
                                If Not String.IsNullOrEmpty(currStatus) Then
                                    For Each paymentAction As UserSecurityManager.PaymentAction In thePaymentActions
                                        If paymentAction.ActionCode = currStatus Then
                                            Dim optText As String = String.Concat(paymentAction.ActionCode, " - ", paymentAction.ActionName)
                                            Dim optValue As String = paymentAction.ActionCode
                                            .AddItem(optText, optValue)
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' The object field of an unformatted account class, located by the district's ObjectLoc
    ''' (1-based field number) and its field layout. "" when the district has no such field.
    ''' </summary>
    Private Function GetObjectPartOfAccountClass(ByVal acctClass As String, ByVal district As TELTANORSystem.Databases.GLDSYS.DISTRICT) As String
        If district Is Nothing OrElse acctClass Is Nothing Then Return ""
        ' ObjectLoc is 1-based; for example ObjectLoc 3 reads slot 2, and if that slot starts at 9
        ' with length 4, "1000200030004000" gives "3000". A start below 1 marks an unused field
        ' and returns "".
        Dim i As Integer = district.ObjectLoc - 1
        If i < 0 OrElse i >= district.AcNoFields OrElse district.AcFieldStart(i) < 1 Then Return ""
        Return Trim(Mid(acctClass, district.AcFieldStart(i), district.AcFieldLen(i)))
    End Function

    ''' <summary>
    ''' Works on a local copy of the record's Value and writes it back at the end, so the ByRef
    ''' record gets the results.
    ''' </summary>
    Private Sub ComputeUTax(ByRef EMPaymentRec As PCL020Manager.EMPaymentRecord)
        Dim theEMPayment As GLDSYS.EP_PAYMENT
        theEMPayment = EMPaymentRec.Value

        ' compute the UT rate/amount/OB2/OB4 based on some vendor stuff and stuff we already have in the detail of the record passed in
        theEMPayment.UTrate = 0.0R
        theEMPayment.UAmount = 0.0R
        theEMPayment.UOb2 = "00000000"
        theEMPayment.UOb4 = "00000000"

        ' Flag can be N=> none
        '    Y=> a vendor option
        '    1=> liab type 1
        '    2=> liab type 2

        If theEMPayment.Flag <> "N" Then
            ' Load stuff common to Y, 1 and 2 here
            Dim defaultTaxRate As Double = GlobalServerCalls.GetDefaultTaxRate_PXENCM(EntryPoint._MySocketProxy, TELTANORClass.UserDiNo)

            If theEMPayment.Flag = "Y" Then
                theEMPayment.UTrate = defaultTaxRate
                ' For example, a rate of 6 on an amount of 200 gives 12.
                theEMPayment.UAmount = theEMPayment.UTrate * theEMPayment.Amount / 100

                Dim theOptionRec As GlobalServerCalls.CSSFOptionRecord = GlobalServerCalls.GetCSSFOptionRecord(EntryPoint._MySocketProxy)
                ' If the option record can't be read, the liability fields stay "00000000".
                Try
                    theEMPayment.UOb4 = theOptionRec.Value.UtLiabOb
                    theEMPayment.UOb2 = theOptionRec.Value.UtLiabSo
                Catch ex As Exception

                End Try

            ElseIf theEMPayment.Flag = "1" OrElse theEMPayment.Flag = "2" Then
                ' The rate stays 0, so the use tax is 0, unless the vendor has a nonzero rate in
                ' the slot for this flag.
                theEMPayment.UTrate = 0.0R

                ' load our default liability values 
                Dim theOptionRec As GlobalServerCalls.CSSFOptionRecord = GlobalServerCalls.GetCSSFOptionRecord(EntryPoint._MySocketProxy)
                Try
                    theEMPayment.UOb4 = theOptionRec.Value.UtLiabOb
                    theEMPayment.UOb2 = theOptionRec.Value.UtLiabSo
                Catch ex As Exception

                End Try

                ' then load the vendor liability values
                If CurrVendorRecord IsNot Nothing Then
                    ' Flag "1" uses the vendor's first rate and liability fields and "2" the
                    ' second; And evaluates both sides, so both rate slots are always read.
                    If theEMPayment.Flag = "1" And CurrVendorRecord.Value.UTaxRate(0) <> 0 Then
                        theEMPayment.UTrate = CurrVendorRecord.Value.UTaxRate(0)
                        theEMPayment.UOb4 = CurrVendorRecord.Value.UTOb1
                        theEMPayment.UOb2 = CurrVendorRecord.Value.UTSo1

                    ElseIf theEMPayment.Flag = "2" And CurrVendorRecord.Value.UTaxRate(1) <> 0 Then
                        theEMPayment.UTrate = CurrVendorRecord.Value.UTaxRate(1)
                        theEMPayment.UOb4 = CurrVendorRecord.Value.UTOb2
                        theEMPayment.UOb2 = CurrVendorRecord.Value.UTSo2

                    End If
                End If
                ' With the switch off, the amount is first divided by (1 + (default − rate)/100).
                ' For example, a default of 6, a rate of 4 and an amount of 102 give 102 / 1.02 =
                ' 100, and a tax of 4; when the rate equals the default this reduces to the plain
                ' formula.
                If UserSecurityManager.USERSEC_APYUTX.APYUTXSwitch Then
                    theEMPayment.UAmount = theEMPayment.UTrate * theEMPayment.Amount / 100
                Else
                    theEMPayment.UAmount = theEMPayment.UTrate / 100 * (theEMPayment.Amount / (1 + ((defaultTaxRate - theEMPayment.UTrate) / 100)))
                End If
            End If
        End If
        EMPaymentRec.Value = theEMPayment
    End Sub

    Private Sub PopulateUseTaxFlags()
        ' A blank record is enough here because only the resulting rate is shown in each label.
        Dim EMPaymentRecord As PCL020Manager.EMPaymentRecord = New PCL020Manager.EMPaymentRecord()
        Dim flagChoices() As String = {"N", "Y", "1", "2"}
        Dim strOptionText As String

        Try
            qcbUseTax.Clear()
        Catch ex As Exception

        End Try

        ' "N" is always listed as is and "Y" is always listed with its rate, such as "Y - 6"; "1"
        ' and "2" are listed only when ComputeUTax gives a positive rate. The record is reused
        ' across flags, which is fine because ComputeUTax resets its fields each time.
        For n = 0 To flagChoices.Length - 1
            If n > 0 Then
                ' set this flag on the record
                Dim EMP As GLDSYS.EP_PAYMENT = EMPaymentRecord.Value
                EMP.Flag = flagChoices(n)
                EMPaymentRecord.Value = EMP

                ComputeUTax(EMPaymentRecord)
                If flagChoices(n) = "Y" Then
                    strOptionText = EMPaymentRecord.Value.Flag & " - " & EMPaymentRecord.Value.UTrate.ToString()
                    qcbUseTax.AddItem(strOptionText, EMPaymentRecord.Value.Flag)
                ElseIf EMPaymentRecord.Value.UTrate > 0 Then
                    strOptionText = EMPaymentRecord.Value.Flag & " - " & EMPaymentRecord.Value.UTrate.ToString()
                    qcbUseTax.AddItem(strOptionText, EMPaymentRecord.Value.Flag)
                End If

            Else
                qcbUseTax.AddItem(flagChoices(n), flagChoices(n))
            End If
        Next

        ' Preselects the vendor's default use tax flag; a failed selection is swallowed.
        If CurrVendorRecord IsNot Nothing Then
            Dim defaultFlag As String
            defaultFlag = CurrVendorRecord.Value.UtDftFlag
            Try
                SelectItemByTag(qcbUseTax, defaultFlag)

            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' The list starts with a blank item, then adds each non-blank character of the vendor-hold
    ''' string, so "YNM" adds Y, N and M; duplicate characters are not removed.
    ''' </summary>
    Private Sub Populate1099Flags()
        With qcb1099
            .Clear()
            ' as of 3/29/2006 we are populating
            ' With Whatever we get from vendhold, also
            ' With " ", "1","2" and "3" since AP is the
            ' only one altering this stuff
            ' in the past the choices were
            ' blank, 1,2,3 for CY1998+ start
            ' but as of  1/2009 partly due to 1099Misc box4 it's back to a straight Y/N choice
            ' and as of 10/2009 partly due to requirements of HB.. it's back to a straight N/Y/M => Y/N/M choice

            .AddItem(Space(1), Space(1))

            Dim vendorMessage1099Stuff As String = GlobalServerCalls.GetVendorHoldMessage1099Stuff(CurrFY)
            Dim aryInsertions As Char() = vendorMessage1099Stuff.ToCharArray()
            For Each flagChar As Char In aryInsertions
                If Not String.IsNullOrEmpty(Trim(flagChar)) Then
                    .AddItem(CStr(flagChar), CStr(flagChar))
                End If
            Next


            ' Only Add mode preselects a default; other modes leave the selection to later code.
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.Add_Mode Then

                ' if we have a vendor record use it as the 'default'
                Dim default1099Flag As String = Space(1)

                If CurrVendorRecord IsNot Nothing Then
                    ' A vendor flag of "Y" with a non-blank preset uses the preset; otherwise the
                    ' vendor's flag is used, and with no vendor the blank item is chosen.
                    If (CurrVendorRecord.Value.Ve1099Flag = "Y") AndAlso (Not String.IsNullOrEmpty(Trim(CurrVendorRecord.Value.Ve1099Preset))) Then
                        ' 1 and Y can turn into M/1 or Y/1
                        default1099Flag = CurrVendorRecord.Value.Ve1099Preset
                    Else
                        default1099Flag = CurrVendorRecord.Value.Ve1099Flag
                    End If
                End If

                ' without a vendor sel the null/blank item
                Try
                    SelectItemByTag(qcb1099, default1099Flag)
                Catch ex As Exception
                    ' If the selection throws, index 0 falls back to the blank item added first.
                    qcb1099.SelectedIndex = 0
                End Try
            End If

        End With
    End Sub

    Private Sub PopulateBatchesDropDown()

        ' _currBatchEnvironment must already be set by the constructor, because the list is built
        ' from it.
        modGlobal.PopulateBatchesDropDown(qcbBatchNumber, _currBatchEnvironment, TELTANORClass.UserYear, True, "")
        modGlobal.SetDroppedWidth(qcbBatchNumber, True)
        ' We've moved a lot of this logic to the BatchInfoLabel control
        UcBatchInfoLabel1.SetBatchCombo(qcbBatchNumber, "CL", True)
        ' pref reuse batch stays for the entire computing session
        If (Mode = TELTANOREnumerations.DATA_FORM_MODE.Add_Mode) AndAlso _PrefReuseBatch AndAlso Not IsNumeric(Mid(qcbBatchNumber.Text, 1, 4)) Then
            SelectItemByString(qcbBatchNumber, ReuseBatch, True, True, -1)
            ' The handler is called directly with a Nothing sender so its logic runs whatever
            ' events the selection raises, so it must not rely on sender.
            Me.qcbBatchNumber_SelectedIndexChanged(Nothing, New EventArgs)
        End If
    End Sub

    Private Sub EnforceBatchEnvironment()
        ' Exactly one of the two shows: the no-batching label, or the batch combo with its refresh
        ' button.
        lblBatchEnvironment.Visible = _currBatchEnvironment.BatchType = GlobalServerCalls.BatchEnvironment.BatchTypes.NoBatching
        qcbBatchNumber.Visible = _currBatchEnvironment.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.NoBatching
        qcbBatchRefresh.Visible = _currBatchEnvironment.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.NoBatching


    End Sub

    Private Sub FormatNumericFields()
        ' Reuses the validation handler with throwaway CancelEventArgs, so any Cancel it sets is
        ' ignored and only the reformatting of the three amount boxes takes effect.
        ValidateNumericFields(qtbLiquidate, New CancelEventArgs())
        ValidateNumericFields(qtbPayment, New CancelEventArgs())
        ValidateNumericFields(qtbDiscount, New CancelEventArgs())
    End Sub

#End Region

End Class
