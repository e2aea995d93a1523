' Holds the revolving-cash form's public properties, its toolbar handlers, the import layout for
' grid qgPV, the mode-driven enabling of its controls, and its status strip setup.
' ReadyToProcessData is the main gate: reading or setting it checks _IsDirty and may prompt the
' user. When the form is clean it calls SetUserSecurity, and the setter then also runs ResetValues
' and RefreshData. cmdPaymentInformation turns the data form mode and the user's RC rights into
' three enable flags, then walks every control on the form to apply them. SetUpStatusStrips
' creates _SSManager on first use, lays SplitContainer1 out between its two strips, and then wires
' the message panel's click handlers.
Imports System.ComponentModel
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures

Partial Public Class frmRevCash
    Inherits System.Windows.Forms.Form

#Region "Public Properties (originally inherited from parent window)"
    ''' <summary>
    ''' Setting the batch number also copies it into _InititalBatchNo, so the value a caller assigns
    ''' is kept as the starting batch even after _BatchNumber changes.
    ''' </summary>
    Public Property BatchNumber() As String
        Get
            Return _BatchNumber
        End Get
        Set(ByVal Value As String)
            _BatchNumber = Value
            _InititalBatchNo = Value
        End Set
    End Property

    Public Property FormCaption() As String
        Get
            Return _FormCaption
        End Get
        Set(ByVal Value As String)
            _FormCaption = Value
        End Set
    End Property

    ''' <summary>
    ''' Reading this property has side effects and may show a dialog, so callers should read it once
    ''' per decision.
    ''' </summary>
    Public Property ReadyToProcessData() As Boolean
        Get
            If _IsDirty Then
                ' On a dirty form, answering No (do not stay) returns True so the caller may go
                ' on, and answering Yes returns False. On a clean form the result is whatever
                ' SetUserSecurity returns.
                If MessageBox.Show("This data has been changed." & _
                   ControlChars.CrLf & _
                   "Do you wish to stay here so you can save your changes?", "Revolving Cash", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                    _ReadyToProcessData = True
                Else
                    _ReadyToProcessData = False
                End If
            Else
                If SetUserSecurity() Then
                    _ReadyToProcessData = True
                Else
                    _ReadyToProcessData = False
                End If
            End If
            Return _ReadyToProcessData
        End Get
        Set(ByVal Value As Boolean)
            ' Only assigning True does any work; assigning False just stores it. With unsaved
            ' changes the user is asked first: No reloads the data without ResetValues, and Yes
            ' turns the flag back to False. On a clean form the data is reloaded only after
            ' SetUserSecurity succeeds.
            _ReadyToProcessData = Value
            If _ReadyToProcessData = True Then
                If _IsDirty Then
                    If MessageBox.Show("This data has been changed." & _
                     ControlChars.CrLf & _
                     "Do you wish to stay here so you can save your changes?", "Revolving Cash", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                        ' _LoadingValues is raised around RefreshData so that code running during
                        ' the reload can tell values are being loaded. If a load is already under
                        ' way, the flag is left alone so the outer loader still owns resetting it
                        ' to False.
                        If _LoadingValues = False Then
                            _LoadingValues = True
                            Me.RefreshData(False, True, "")
                            _LoadingValues = False
                        Else
                            Me.RefreshData(False, True, "")
                        End If
                    Else
                        _ReadyToProcessData = False
                    End If
                Else
                    ' A False from SetUserSecurity leaves the form unreset and stores False, so a
                    ' later read of the property also re-checks security.
                    If SetUserSecurity() = True Then
                        ResetValues()
                        If _LoadingValues = False Then
                            _LoadingValues = True
                            Me.RefreshData(False, True, "")
                            _LoadingValues = False
                        Else
                            Me.RefreshData(False, True, "")
                        End If
                    Else
                        _ReadyToProcessData = False
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' No backing field is used; the label's text is the stored value.
    ''' </summary>
    Public Property AuditInfo() As String
        Get
            Return Me.lblAuditInfo.Text
        End Get
        Set(ByVal Value As String)
            Me.lblAuditInfo.Text = Value
        End Set
    End Property
    Public Property TnxType() As String
        Get
            Return _TnxType
        End Get
        Set(ByVal Value As String)
            _TnxType = Value
        End Set
    End Property
    Public Property TransType() As String
        Get
            Return _TransType
        End Get
        Set(ByVal Value As String)
            _TransType = Value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' set these for use in the contextual menu
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' 04/04/2007 Just moved this here and put the history in
    ''' </history>
    Friend WriteOnly Property WarrantNumbers() As Collection
        Set(ByVal Value As Collection)
            ' VB Collection items are 1-based, so the loop runs from 1 to Count. A duplicate is
            ' skipped and logged, and an exception on one item is logged without stopping the
            ' rest.
            Dim w As Integer
            Me.qcbWarrantNo.Items.Clear()
            ' Extra info is shown once after clearing and again after repopulating, so the display
            ' follows whichever warrant ends up selected.
            DisplayExtraInfo("not supplied", Me.qcbWarrantNo.Text, "not supplied", "not supplied")
            For w = 1 To Value.Count
                Try
                    If Not Me.qcbWarrantNo.Items.Contains(Value(w)) Then
                        Me.qcbWarrantNo.Items.Add(Value(w))
                    Else
                        Console.WriteLine("duplicate Warrant No.")
                    End If
                Catch ex As Exception
                    Console.WriteLine("WarrantNumbers Error: ItemCount=" & Me.qcbWarrantNo.Items.Count.ToString & _
                     ControlChars.CrLf & ControlChars.Tab & ex.Message)
                End Try
            Next
            ' The first warrant is selected only when the list has items, because SelectedIndex 0
            ' on an empty list would throw.
            If Me.qcbWarrantNo.Items.Count <> 0 Then
                Me.qcbWarrantNo.SelectedIndex = 0
            End If
            DisplayExtraInfo("not supplied", Me.qcbWarrantNo.Text, "not supplied", "not supplied")
        End Set
    End Property

    ''' <summary>
    ''' Sets the value in the Discount text box
    ''' </summary>
    ''' <param name="value"></param>
    ''' <remarks>Used only in context menu</remarks>
    ''' <history>
    ''' 04/12/2007 Added history log and comments and cleaned code
    ''' </history>
    Public WriteOnly Property DiscountText() As String
        Set(ByVal Value As String)
            Me.qtbDiscount.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' returns the formatted account
    ''' </summary>
    ''' <param name="Acctclass"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 04/12/2007 Added History log and changed name from GetAccount to GetFormattedAccountNumber
    ''' </history>
    Public Function GetFormattedAccountNumber(ByVal Acctclass As String) As String
        ' Formatting is delegated to the account control qacAccount, so the result follows that
        ' control's account format for the given class.
        GetFormattedAccountNumber = qacAccount.FormatAcct(Acctclass)
    End Function

    ''' <summary>
    ''' Defines seven import columns, indices 0 to 6, for qgPV. Every attribute of each column is
    ''' assigned explicitly. Account, Payment, Check # and Trans Date are required, while Vendor
    ''' Number, Vendor Name and 1099 are optional. Any exception is swallowed, so a failure partway
    ''' through leaves the later columns unconfigured without notice.
    ''' </summary>
    Private Sub SetupImportColumns()
        Try
            With qgPV
                ' The count must be set before the indexed Import* properties are filled. Adding a
                ' column means raising this number and adding a block with the next index.
                .ImportColumns = 7
                Dim thisCol As Integer = 0
                'Account
                .ImportColumnDataName(thisCol) = COLN_ACCTNUMBER
                .ImportColumnDefaultValue(thisCol) = ""
                .ImportColumnFixedLengthPosition(thisCol) = 0
                .ImportColumnFixedLengthSize(thisCol) = 0
                .ImportColumnFixedNumberOfDecimals(thisCol) = 0
                .ImportColumnFormat(thisCol) = ""
                .ImportColumnHeader(thisCol) = "Account"
                .ImportColumnInvisible(thisCol) = False
                .ImportColumnMaxLen(thisCol) = 0
                .ImportColumnMaxVal(thisCol) = 0.0
                .ImportColumnMinLen(thisCol) = 0
                .ImportColumnMinVal(thisCol) = 0.0
                .ImportColumnNoDuplicates(thisCol) = False
                .ImportColumnRequired(thisCol) = True
                ' Only the account column uses the Account import type with account stripping on;
                ' every other column is imported as plain Text.
                .ImportColumnStripAcct(thisCol) = True
                .ImportColumnType(thisCol) = TELTANORGridNET.ColumnImportType.Account
                'VendorNumber
                thisCol = 1
                .ImportColumnDataName(thisCol) = COLN_VENDORNUMBER
                .ImportColumnDefaultValue(thisCol) = ""
                .ImportColumnFixedLengthPosition(thisCol) = 0
                .ImportColumnFixedLengthSize(thisCol) = 0
                .ImportColumnFixedNumberOfDecimals(thisCol) = 0
                .ImportColumnFormat(thisCol) = ""
                .ImportColumnHeader(thisCol) = "Vendor Number"
                .ImportColumnInvisible(thisCol) = False
                .ImportColumnMaxLen(thisCol) = 0
                .ImportColumnMaxVal(thisCol) = 0.0
                .ImportColumnMinLen(thisCol) = 0
                .ImportColumnMinVal(thisCol) = 0.0
                .ImportColumnNoDuplicates(thisCol) = False
                .ImportColumnRequired(thisCol) = False
                .ImportColumnStripAcct(thisCol) = False
                .ImportColumnType(thisCol) = TELTANORGridNET.ColumnImportType.Text
                'VendorName
                thisCol = 2
                .ImportColumnDataName(thisCol) = COLN_VENDORNAME
                .ImportColumnDefaultValue(thisCol) = ""
                .ImportColumnFixedLengthPosition(thisCol) = 0
                .ImportColumnFixedLengthSize(thisCol) = 0
                .ImportColumnFixedNumberOfDecimals(thisCol) = 0
                .ImportColumnFormat(thisCol) = ""
                .ImportColumnHeader(thisCol) = "Vendor Name"
                .ImportColumnInvisible(thisCol) = False
                .ImportColumnMaxLen(thisCol) = 0
                .ImportColumnMaxVal(thisCol) = 0.0
                .ImportColumnMinLen(thisCol) = 0
                .ImportColumnMinVal(thisCol) = 0.0
                .ImportColumnNoDuplicates(thisCol) = False
                .ImportColumnRequired(thisCol) = False
                .ImportColumnStripAcct(thisCol) = False
                .ImportColumnType(thisCol) = TELTANORGridNET.ColumnImportType.Text
                'Payment
                thisCol = 3
                .ImportColumnDataName(thisCol) = COLN_PAYMENT
                .ImportColumnDefaultValue(thisCol) = ""
                .ImportColumnFixedLengthPosition(thisCol) = 0
                .ImportColumnFixedLengthSize(thisCol) = 0
                .ImportColumnFixedNumberOfDecimals(thisCol) = 0
                .ImportColumnFormat(thisCol) = ""
                ' Unlike the other columns, the Payment header comes from the FLDN_PAYMENT
                ' constant rather than a literal, so it changes with that constant.
                .ImportColumnHeader(thisCol) = FLDN_PAYMENT
                .ImportColumnInvisible(thisCol) = False
                .ImportColumnMaxLen(thisCol) = 0
                .ImportColumnMaxVal(thisCol) = 0.0
                .ImportColumnMinLen(thisCol) = 0
                .ImportColumnMinVal(thisCol) = 0.0
                .ImportColumnNoDuplicates(thisCol) = False
                .ImportColumnRequired(thisCol) = True
                .ImportColumnStripAcct(thisCol) = False
                .ImportColumnType(thisCol) = TELTANORGridNET.ColumnImportType.Text
                'CheckNo
                thisCol = 4
                .ImportColumnDataName(thisCol) = COLN_CHECKNO
                .ImportColumnDefaultValue(thisCol) = ""
                .ImportColumnFixedLengthPosition(thisCol) = 0
                .ImportColumnFixedLengthSize(thisCol) = 0
                .ImportColumnFixedNumberOfDecimals(thisCol) = 0
                .ImportColumnFormat(thisCol) = ""
                .ImportColumnHeader(thisCol) = "Check #"
                .ImportColumnInvisible(thisCol) = False
                .ImportColumnMaxLen(thisCol) = 0
                .ImportColumnMaxVal(thisCol) = 0.0
                .ImportColumnMinLen(thisCol) = 0
                .ImportColumnMinVal(thisCol) = 0.0
                .ImportColumnNoDuplicates(thisCol) = False
                .ImportColumnRequired(thisCol) = True
                .ImportColumnStripAcct(thisCol) = False
                .ImportColumnType(thisCol) = TELTANORGridNET.ColumnImportType.Text
                'Trans Date
                thisCol = 5
                .ImportColumnDataName(thisCol) = COLN_TRANSDATE
                .ImportColumnDefaultValue(thisCol) = ""
                .ImportColumnFixedLengthPosition(thisCol) = 0
                .ImportColumnFixedLengthSize(thisCol) = 0
                .ImportColumnFixedNumberOfDecimals(thisCol) = 0
                .ImportColumnFormat(thisCol) = ""
                .ImportColumnHeader(thisCol) = "Trans Date"
                .ImportColumnInvisible(thisCol) = False
                .ImportColumnMaxLen(thisCol) = 0
                .ImportColumnMaxVal(thisCol) = 0.0
                .ImportColumnMinLen(thisCol) = 0
                .ImportColumnMinVal(thisCol) = 0.0
                .ImportColumnNoDuplicates(thisCol) = False
                .ImportColumnRequired(thisCol) = True
                .ImportColumnStripAcct(thisCol) = False
                .ImportColumnType(thisCol) = TELTANORGridNET.ColumnImportType.Text
                'Line 1099
                thisCol = 6
                .ImportColumnDataName(thisCol) = COLN_1099
                .ImportColumnDefaultValue(thisCol) = ""
                .ImportColumnFixedLengthPosition(thisCol) = 0
                .ImportColumnFixedLengthSize(thisCol) = 0
                .ImportColumnFixedNumberOfDecimals(thisCol) = 0
                .ImportColumnFormat(thisCol) = ""
                .ImportColumnHeader(thisCol) = "1099"
                .ImportColumnInvisible(thisCol) = False
                .ImportColumnMaxLen(thisCol) = 0
                .ImportColumnMaxVal(thisCol) = 0.0
                .ImportColumnMinLen(thisCol) = 0
                .ImportColumnMinVal(thisCol) = 0.0
                .ImportColumnNoDuplicates(thisCol) = False
                .ImportColumnRequired(thisCol) = False
                .ImportColumnStripAcct(thisCol) = False
                .ImportColumnType(thisCol) = TELTANORGridNET.ColumnImportType.Text
            End With
        Catch ex As Exception
        End Try
    End Sub


#Region "Toolbar buttons"
    ''' <summary> The print toolbar button was clicked. </summary>
    Private Sub tsbInstaprint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbInstaprint.Click
        ' The save and delete toolbar buttons below call PerformClick on their menu items, so
        ' toolbar and menu share one code path.
        Me.Instaprint()
    End Sub
    Private Sub tsbSaveandReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSaveandReturn.Click
        Me.mnuOptions_SaveAndReturn.PerformClick()
    End Sub
    Private Sub tsbSaveandStay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSaveandStay.Click
        Me.mnuOptions_SaveAndStay.PerformClick()
    End Sub

    Private Sub tsbStopVendorLookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbStopVendorLookup.Click
        ' A row index of zero or more means the grid-based vendor lookup is open. That lookup is
        ' marked done and closed through the wrapper. Otherwise the lookup inside the vendor
        ' display control is stopped. Either way the stop button is hidden.
        If VendorGridLookupRow >= 0 Then 'when the vendor lookup lookup is up and a row is selected, the close form button should close the lookup
            IsVendorLookupDone = True
            tsbStopVendorLookup.Visible = False
            Call TELTANORNetBase.VendorLookupWrapper.CloseLookup()
        Else
            tsbStopVendorLookup.Visible = False
            Call Me.UcVendorDisplay1.StopVendorLookup()
        End If
    End Sub
    Private Sub tsbStopAccountLookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbStopAccountLookup.Click
        ' The done flag and the hidden button are set before CloseLookup, so they take effect even
        ' when closing throws and the error is swallowed.
        _IsAcctLookupDone = True
        tsbStopAccountLookup.Visible = False
        Try
            Call TELTANORNetBase.GLLookupWrapper.CloseLookup()
        Catch ex As Exception
            'Nothing to do here
        End Try
    End Sub
    Private Sub tsbDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDelete.Click
        Me.mnuOptions_DeleteRC.PerformClick()
    End Sub
#End Region


#Region "Cleaned Properties"
    ''' <summary>
    ''' Passes straight through to the vendor display control; the form keeps no copy of its own.
    ''' </summary>
    Friend ReadOnly Property CurrVendorRecord() As GlobalServerCalls.VendorRecord
        Get
            Return Me.UcVendorDisplay1.CurrVendorRecord
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Computes enableOthers, enableTnxNo and enableLocalUse from the mode and the user's rights,
    ''' then applies them to every matching control. In add mode rcIsPaid stays False, so only
    ''' enableOthers decides. In no-action mode enableLocalUse keeps its default of False.
    ''' </summary>
    Private Sub cmdPaymentInformation(ByVal FormMode As TELTANOREnumerations.DATA_FORM_MODE)
        Dim allcontrols As ArrayList = modGlobal.getAllControlsOnForm(Me)
        Dim enableOthers As Boolean
        Dim enableLocalUse As Boolean
        Dim enableTnxNo As Boolean
        Dim rcIsPaid As Boolean = False

        SetFY()
        'autonumber from Prefs
        If FormMode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then
            ' The autonumber preference is looked up only in add mode, for the user's district
            ' number and year and the RC/RCPYMT keys.
            _AutonumberOn = GlobalServerCalls.IsAutonumberOn(TELTANORClass.UserDiNo, TELTANORClass.UserYear, "RC", "RCPYMT")
            DisplayMode(TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE, "")
            enableOthers = True
            enableTnxNo = True
            enableLocalUse = True
            qgPV.Editable = True
            qgPV.Enabled = True
            UcVendorDisplay1.Editable = True

            'set the current or last batch number
            If _PrefReuseBatch = True Then
                ' With batch reuse on, the remembered batch is selected by its text. Otherwise the
                ' first batch is selected if the list has any.
                SelectItemByString(qcbBatchNumber, ReuseBatch, True, True, -1)
            Else
                If Me.qcbBatchNumber.Items.Count > 0 Then Me.qcbBatchNumber.SelectedIndex = 0
            End If

            'without this the new vendor account is not set
            'but unlike other forms this is not a grid cell control,
            'so instead of calling Me.qgPV_SetupNewRow(NewRowIndex:=0)
            'or overclocking the vendor grid when it sets up a new row the 
            'enhancement was to call the qcbBatchNumber_SelectedIndexChanged
            'handler.  This fixed other problem in my attempt to handle this form
            Me.qcbBatchNumber_SelectedIndexChanged(Nothing, New System.EventArgs)

            'set the description
            If _PrefReuseInvoiceDescription = True Then
                Me.qtbDescription.Text = ReuseInvoice
            Else
                qtbDescription.Clear()
            End If

            'set the invoice date, transaction date is kept in sync with the invoice date on the grid
            If _PrefReuseInvoiceDate = True Then
                ' _PreviousInvoiceDate starts equal to the date on screen in both branches. The FY
                ' text box is filled only in the branch that does not reuse the date.
                Me.qdpInvoiceDate.Value = ReuseInvoiceDate
                _PreviousInvoiceDate = ReuseInvoiceDate
            Else
                modGlobal.UpdateSoftwareDate(qdpInvoiceDate, _currFY)
                _PreviousInvoiceDate = Me.qdpInvoiceDate.DateOnScreen()
                Me.qtbFY.Text = _currFY
            End If
        ElseIf FormMode = TELTANOREnumerations.DATA_FORM_MODE.CHANGE_MODE Then
            ' rcIsPaid is simply the inverse of IsRCUnpaid.
            rcIsPaid = Not IsRCUnpaid()
            DisplayMode(TELTANOREnumerations.DATA_FORM_MODE.CHANGE_MODE, "")
            enableTnxNo = False

            'Description -- this allows the desc to be changed on UNPAID R/C transactions
            If Me.TransType = "B" Then
                If _RCPYMTUserSec.allowIncreaseRCBalance Then
                    Me.qgPV.Enabled = True
                    Me.qgPV.Editable = True
                    Me.qgPV.AllowAddNew = False
                    Me.qgPV.AllowUserToAddRows = False
                    Me.qgPV.AllowUserToDeleteRows = False
                Else
                    Me.qgPV.Editable = False
                End If
            ElseIf Not rcIsPaid AndAlso _RCPYMTUserSec.allowChangeUnpaidRC Then
                Me.qgPV.Enabled = True
                Me.qgPV.Editable = True
                Me.qgPV.AllowAddNew = True
                Me.qgPV.AllowUserToAddRows = True
                Me.qgPV.AllowUserToDeleteRows = True
            Else
                Me.qgPV.Editable = False
            End If
            If _RCPYMTUserSec.allowChangeUnpaidRC Then
                'description, trans date, batch number, invoice date, and fy
                enableOthers = True
            Else
                enableOthers = False
            End If
            'local use
            If Mid(EntryPoint.RCPYMTUserSec, 6, 1) = "Y" Then
                enableLocalUse = True
            Else
                enableLocalUse = False
            End If
            Me.UcVendorDisplay1.Editable = True
        Else
            rcIsPaid = Not IsRCUnpaid()
            DisplayMode(TELTANOREnumerations.DATA_FORM_MODE.NO_ACTION_MODE, "")
            ' AndAlso short-circuits, so IsRCUnpaid and IsRCInTheLogonFY are not called once an
            ' earlier condition is False. All four conditions must hold for Change to be enabled.
            Me.tsbChange.Enabled = SystemSecurityManager.IsApplicationWritable() AndAlso _RCPYMTUserSec.allowChangeUnpaidRC AndAlso IsRCUnpaid() AndAlso IsRCInTheLogonFY()
            Me.tsbInspect.Enabled = False
            enableOthers = False
            enableTnxNo = False
            ' enableOthers is False here, so the grid is always read-only in this mode.
            Me.qgPV.Editable = enableOthers
            UcVendorDisplay1.Editable = False
        End If

        ' The mode is shown again, with " - Override Mode" appended only when override is on and
        ' the form is not in no-action mode.
        If _IsOverrideMode AndAlso Mode <> TELTANOREnumerations.DATA_FORM_MODE.NO_ACTION_MODE Then
            DisplayMode(Me.Mode, " - Override Mode")
        Else
            DisplayMode(Me.Mode, "")
        End If
        ' Only direct children of UcVendorDisplay1 are skipped, so that control's own Editable
        ' setting governs them. The type tests use exact GetType equality, so a subclass of these
        ' control types falls through and is left unchanged.
        For Each crtl As Control In allcontrols
            Try
                If (crtl.Parent IsNot Nothing AndAlso crtl.Parent Is Me.UcVendorDisplay1) Then Continue For
            Catch ex As Exception

            End Try
            If crtl.GetType Is GetType(TELTANORTextBox) Then
                If DirectCast(crtl, TELTANORTextBox).Name = "qtbBatchNumber" Then
                    DirectCast(crtl, TELTANORTextBox).Editable = False
                ElseIf DirectCast(crtl, TELTANORTextBox).Name = "qtbTNXNo" Then
                    ' For example, in add mode with autonumber on, the box is not editable, is
                    ' dropped from the tab order, and shows "*AUTO*". In change mode enableTnxNo
                    ' is False, so the box is never editable.
                    DirectCast(crtl, TELTANORTextBox).Editable = enableTnxNo And Not _AutonumberOn
                    DirectCast(crtl, TELTANORTextBox).TabStop = DirectCast(crtl, TELTANORTextBox).Editable
                    If _AutonumberOn Then qtbTNXNo.Text = "*AUTO*"
                ElseIf DirectCast(crtl, TELTANORTextBox).Name = "qtbLocalUse" Then
                    DirectCast(crtl, TELTANORTextBox).Editable = enableLocalUse
                ElseIf DirectCast(crtl, TELTANORTextBox).Name = "qtbDiscount" Then
                    DirectCast(crtl, TELTANORTextBox).Editable = False
                Else
                    ' For example, in change mode with allowChangeUnpaidRC on but a paid
                    ' transaction, the result is False and the box is locked.
                    DirectCast(crtl, TELTANORTextBox).Editable = enableOthers And Not rcIsPaid
                End If
            ElseIf crtl.GetType Is GetType(TELTANORDateTimePicker2) Then
                ' Payment Due ignores the mode flags. It starts disabled and out of the tab order,
                ' and is opened only when IsXBatch is True for the selected batch.
                If DirectCast(crtl, TELTANORDateTimePicker2).Name = "qdpPaymentDue" Then

                    DirectCast(crtl, TELTANORDateTimePicker2).Enabled = False
                    DirectCast(crtl, TELTANORDateTimePicker2).Editable = False
                    DirectCast(crtl, TELTANORDateTimePicker2).DateTextBox.TabStop = False
                    Dim strBatchType As String = ""
                    If IsXBatch(qcbBatchNumber, strBatchType) Then
                        DirectCast(crtl, TELTANORDateTimePicker2).Enabled = True
                        DirectCast(crtl, TELTANORDateTimePicker2).Editable = True
                        DirectCast(crtl, TELTANORDateTimePicker2).DateTextBox.TabStop = True
                    End If

                Else
                    DirectCast(crtl, TELTANORDateTimePicker2).Editable = enableOthers And Not rcIsPaid
                    crtl.Enabled = True
                End If
            ElseIf crtl.GetType Is GetType(TELTANORComboBox) Then
                ' The warrant combo is left exactly as it is; every other combo follows the shared
                ' rule and stays Enabled, so only its Editable state changes.
                If DirectCast(crtl, TELTANORComboBox).Name <> "qcbWarrantNo" Then 'this control is disabled so I do not want to edit it
                    DirectCast(crtl, TELTANORComboBox).Editable = enableOthers And Not rcIsPaid
                    crtl.Enabled = True
                End If
            ElseIf crtl.GetType Is GetType(TELTANORCheckBox) Then
                ' The hold flag is always disabled and read-only, whatever the mode.
                If DirectCast(crtl, TELTANORCheckBox).Name = "qcbHoldFlag" Then
                    DirectCast(crtl, TELTANORCheckBox).Editable = False
                    crtl.Enabled = False
                Else
                    DirectCast(crtl, TELTANORCheckBox).Editable = enableOthers And Not rcIsPaid
                    crtl.Enabled = True
                End If
            ElseIf crtl.GetType Is GetType(TELTANORCommandButton) Then
                ' Command buttons have no Editable state, so Enabled alone carries the shared
                ' rule.
                crtl.Enabled = enableOthers And Not rcIsPaid
            End If
        Next
    End Sub
    ''' <summary>
    ''' The inner Try keeps a layout failure from stopping the lookup check state from being applied
    ''' below.
    ''' </summary>
    Private Sub SetupColumnsLocationAndSize()
        Try
            Try
                SetupColumnsLocSize(Me, qgPV, _RCData.frmRevCashColumnWidths, _RCData.frmRevCashLocSize, Nothing, Nothing)
            Catch ex As Exception

            End Try
            If _RCData.frmRevCashSizeLookupChecked Then
                mnuOptions_DoubleClickForLookup.CheckState = CheckState.Checked
            Else
                mnuOptions_DoubleClickForLookup.CheckState = CheckState.Unchecked
            End If
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
    End Sub
    Private Sub SetUpStatusStrips()
        Dim tsl As ToolStripLabel

        ' The manager is created only on the first call, so later calls reconfigure the same
        ' instance.
        If _SSManager Is Nothing Then _SSManager = New TELTANORStatusStripManager(Me)
        Me._SSManager.SetUpStatusStrips(True, _
                                        True, _
                                        True, _
                                        True, _
                                        True, _
                                        True, _
                                        True, _
                                        True, _
                                        True, _
                                        TELTANOREnumerations.TELTANORStatusStripMode.STANDARDDISPLAY, _
                                        _mode)
        _SSManager.DataAccessModePanel.TextAlign = ContentAlignment.TopLeft
        _SSManager.MessagePanel.TextAlign = ContentAlignment.TopLeft
        _SSManager.DataAccessModePanel.Enabled = True
        _SSManager.DataAccessModePanel.Visible = True
        Me.StatusStrip1.Dock = DockStyle.Top
        ' SplitContainer1 fills the gap between the two strips. For example, an upper strip at Top
        ' 0 with Height 22 and a lower strip at Top 500 give Top 22 and Height 478.
        Me.SplitContainer1.Top = _SSManager.UpperStatusStrip.Top + _SSManager.UpperStatusStrip.Height
        Me.SplitContainer1.Height = _SSManager.LowerStatusStrip.Top - Me.SplitContainer1.Top
        'set the data entry mode
        If _IsOverrideMode AndAlso Mode <> TELTANOREnumerations.DATA_FORM_MODE.NO_ACTION_MODE Then
            DisplayMode(Me.Mode, " - Override Mode")
        Else
            DisplayMode(Me.Mode, "")
        End If
        'Add a label to the upperStatusStrip for the isdirty flag
        tsl = CType(_SSManager.UpperStatusStrip.Items.Add(""), ToolStripLabel)
        tsl.Anchor = AnchorStyles.Right
        tsl.AutoSize = False
        tsl.AutoToolTip = False
        tsl.DisplayStyle = ToolStripItemDisplayStyle.Text
        tsl.DoubleClickEnabled = False
        tsl.Name = "tsiDirty"
        tsl.ToolTipText = "Shows whether a change has been made on the form"
        tsl.Visible = True
        tsl.Width = 20
        AddMessagePanelHandlers()
    End Sub

    Private Sub AddMessagePanelHandlers()
        Try
            AddHandler _SSManager.MessagePanel.Click, AddressOf MessagePanel_Click
            AddHandler _SSManager.MessagePanel.MouseUp, AddressOf MessagePanel_MouseUp
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' An empty status message shows nothing. Otherwise each ".  " break becomes a line break,
    ''' dropping the period; for example, "Saved.  Batch closed" shows as "Saved" and "Batch closed"
    ''' on two lines.
    ''' </summary>
    Private Sub MessagePanel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim sMessage As String = _SSManager.getStatusMessage()
            If sMessage = "" Then Exit Sub
            MessageBox.Show(Replace(sMessage, ".  ", vbCrLf), "Status Message (Press Ctrl+C to Copy)", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub MessagePanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Only a right-click opens the menu. The panel's bounds are added to the mouse point
        ' because e.X and e.Y are relative to the panel, while Show places the menu relative to
        ' the owning strip.
        Try
            'Make sure they right-clicked.
            If e.Button = MouseButtons.Right Then
                'Point where the mouse is clicked.
                Me.ContextMenuStrip_MessagePanel.Show(Me._SSManager.MessagePanel.Owner, New Point(e.X + Me._SSManager.MessagePanel.Bounds.X, e.Y + Me._SSManager.MessagePanel.Bounds.Y))
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
