' Revolving cash entry form logic: it sets up the form, responds to events from the vendor display
' control, and moves data between the screen and revolving cash records. The constructor raises
' _LoadingValues before setting up controls, so change events raised during setup do not mark the
' form dirty. GetData builds one header record from the screen controls and one detail record for
' each grid row that has a usable account number, then refreshes the displayed total. The Mode
' property and the event handlers share _mode and _IsDirty: edits set the dirty flag only while a
' form mode is active, and a dirty form asks for confirmation before its mode changes.
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports Documents.TELTANORDocuments
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.QueryBuilders
Imports CybeLia.GlobalServerCalls

Partial Public Class frmRevCash
    Inherits System.Windows.Forms.Form
    Implements IDataForm

    Private _NeedASearch As Boolean = False
    Dim booAcctError As Boolean = False
    Dim _BudgetTypeFlagRC As String = "W"

#Region "declarations"
    ''' <summary>
    ''' NO_FORM_MODE means no mode is active yet; while it holds, vendor changes do not set the
    ''' dirty flag and the Mode setter asks for no confirmation.
    ''' </summary>
    Dim _mode As DATA_FORM_MODE = DATA_FORM_MODE.NO_FORM_MODE
    Dim _ReadyToProcessData As Boolean = False
    Dim _AutonumberOn As Boolean = False
    Dim _IsDirty As Boolean = False
    Dim _BatchNumber As String = ""
    Dim _BatchDesc As String = ""
    Dim _FormCaption As String = "Revolving Cash "
    Dim _VendorSearchIsDone As Boolean = False
    Dim _KeepMsg As Boolean = False
    Dim _UseTxtLog As Boolean = False
    Dim _MoveMsg As String = ""
    Dim _TnxType As String = ""
    Dim _TransType As String = ""

    ''' <summary>
    ''' Read once when the form is created, so a later change to the global login date does not
    ''' reach this field.
    ''' </summary>
    Dim SoftwareDate As Date = GlobalLoginSoftwareDate
    Dim _DidSplit As Boolean = False

    Dim IsVendorLookupDone As Boolean = False '<-- set to false when a line is changed in the grid
    Dim _IsAcctLookupDone As Boolean = False   '<-- set to false when a line is changed in the grid
    Dim VendorGridLookupRow As Integer = -1
    Dim _SaveEnabled As Boolean = True

    Dim COLACCTLOOKUPINDEX As Integer = 0
#End Region

#Region "initialization"
    Public Sub New()
        ' Raised before the designer setup so that control events fired while the form is being
        ' built exit early instead of setting the dirty flag.
        _LoadingValues = True

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If EntryPoint._MySocketProxy.ServerDataType = "QDBI" Then
            RC_LINES_LIMIT = 999
        Else
            RC_LINES_LIMIT = 999
        End If

        mnuOptions_DoubleClickForLookup.CheckState = CheckState.Unchecked
        SetUpStatusStrips()
        SetupIcons()
        ClearForm()
        ' The fiscal year is read once here and used both for the invoice date setup and for the
        ' fiscal year text box.
        _currFY = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear
        UpdateSoftwareDate(qdpInvoiceDate, _currFY)


        qtbFY.Text = _currFY
        SetUpAccountClass(qacAccount, objDistrict, True)
        With qgPV
            ' Any exception from the grid column setup is discarded, and construction goes on with
            ' the column header left unchanged.
            Try
                .GlobalGLDSYSDistrict = objDistrict

                .Columns(COLN_ACCTNUMBER).HeaderText = objDistrict.AcctTitle.Trim
                .Columns(COLN_ACCTNUMBER).HeaderCell.Style.Font = New System.Drawing.Font("Courier New", 9, FontStyle.Regular)
                .Columns(COLN_ACCTNUMBER).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            Catch ex As Exception

            End Try
        End With
        ' The toolbar button and the menu item for attachments both follow the access granted for
        ' the "RC" module.
        attachmentinfo = AttachmentsManager.GetAttachmentAccessForModule("RC")
        tsbAttachments.Enabled = attachmentinfo.HasAccess
        tsmAttachments.Enabled = attachmentinfo.HasAccess

    End Sub
    Public Sub New(ByVal mode As DATA_FORM_MODE)
        ' The full parameterless setup runs first; only after it are the mode stored and applied.
        Me.New()
        _mode = mode
        SetFormMode(mode)
    End Sub
    Private Sub PopulateBatchesDropDown()
        modGlobal.PopulateBatchesDropDown(qcbBatchNumber, _currBatchEnvironment, TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear, True, "")
        SetDroppedWidth(qcbBatchNumber, True)
        UcBatchInfoLabel1.SetBatchCombo(qcbBatchNumber, "RC", True)
        SetLefts()
    End Sub
#End Region 'initialization
#Region "uc events"

    Private Sub UcVendorDisplay1__Message(Msg As String) Handles UcVendorDisplay1._Message
        DisplayStatus(Msg)
    End Sub

    Private Sub UcVendorDisplay1__VendorAddressChanged(VendorAddress As String) Handles UcVendorDisplay1._VendorAddressChanged
        ' Ignored while values are loading, so filling the vendor control from data does not count
        ' as a user edit.
        If _LoadingValues Then Exit Sub
        If Mode <> TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.NO_FORM_MODE Then
            Me.SetDirtyFlag()
        End If
    End Sub

    Private Sub UcVendorDisplay1__VendorLookupFinished() Handles UcVendorDisplay1._VendorLookupFinished
        tsbStopVendorLookup.Visible = False
        DisplayStatus("")
    End Sub

    Private Sub UcVendorDisplay1__VendorLookupStarted() Handles UcVendorDisplay1._VendorLookupStarted
        tsbStopVendorLookup.Visible = True
        DisplayStatus("Looking up Vendor ...")
    End Sub

    Private Sub UcVendorDisplay1__VendorNumberChanged(VendorNumber As String, vendorType As String) Handles UcVendorDisplay1._VendorNumberChanged
        If _LoadingValues Then Exit Sub
        If Mode <> TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.NO_FORM_MODE Then
            Me.SetDirtyFlag()
        End If
        ' The tax ID panel is cleared first, so a previous vendor's ID does not stay on screen
        ' when the new vendor has none or the lookup returns nothing.
        DisplayExtraInfo("")
        If CurrVendorRecord IsNot Nothing Then
            Dim TaxIDDisplayInfo As TaxIDDisplayInfo =
                GetTaxIDDisplayInfo(EntryPoint._MySocketProxy, New TaxIDDisplayInfoRequestBuffer(TELTANORClass.UserDiNo, CurrVendorRecord))
            If TaxIDDisplayInfo IsNot Nothing Then
                If TaxIDDisplayInfo.ShowTaxID Then
                    DisplayExtraInfo(TaxIDDisplayInfo.TaxID)
                End If
            End If
        End If
    End Sub

    Public Sub ClearDirtyFlag() Implements IDataForm.ClearDirtyFlag
        _IsDirty = False
        ' The flag is cleared even before the status strip manager exists; only the indicator text
        ' needs the manager.
        If _SSManager Is Nothing Then Exit Sub
        If _SSManager.UpperStatusStrip.Items.ContainsKey("tsiDirty") Then
            _SSManager.UpperStatusStrip.Items("tsiDirty").Text = ""
        End If
    End Sub

    Public Sub ClearForm() Implements IDataForm.ClearForm
        ResetValues()
    End Sub

    Public Sub CloseForm() Implements IDataForm.CloseForm
        Me.Close()
    End Sub

    Public Sub CloseForm(ByVal caller As Object) Implements IDataForm.CloseForm
        Me.Close()
    End Sub

#End Region

#Region "public functions"

    ReadOnly Property CurrDataObject() As Object
        Get

        End Get
    End Property

    Public Function DeleteData() As Boolean Implements IDataForm.DeleteData

    End Function

    Public Function DeleteData(ByVal data As Object) As Boolean Implements IDataForm.DeleteData

    End Function

    Public Sub DisplayData() Implements IDataForm.DisplayData
        ' _LoadingValues is raised and lowered here only if it was not already set, so a caller
        ' that is already loading keeps its flag raised after the refresh.
        If _LoadingValues = False Then
            _LoadingValues = True
            RefreshData(False, True, "")
            _LoadingValues = False
        Else
            RefreshData(False, True, "")
        End If
    End Sub

    Public Sub DisplayData(ByVal data As Object) Implements IDataForm.DisplayData
        DisplayData()
    End Sub

    Public Sub DisplayData(ByVal data As Object, ByVal mode As DATA_FORM_MODE) Implements IDataForm.DisplayData
        ' The mode is assigned to the fields directly, so the Mode property's dirty confirmation
        ' and SetFY do not run; the data argument is not used.
        _RCMode = mode
        _mode = _RCMode

        DisplayData()
    End Sub

    Public Sub DisplayStatus(ByVal msg As String) Implements IDataForm.DisplayStatus
        ' Only non-blank messages are added to the message history, but a blank message still
        ' reaches the status strip, which clears the shown message.
        If Trim(msg) <> "" Then
            AddDisplayedMessage("Revolving Cash", msg)
        End If
        If _SSManager Is Nothing Then Exit Sub

        _SSManager.setStatusMessage(msg)
    End Sub

    ''' <summary>
    ''' The "not supplied" default lets callers update only some panels: DisplayExtraInfo("") blanks
    ''' the tax ID and leaves the warrant number, date paid and hold flag as they were.
    ''' </summary>
    Sub DisplayExtraInfo(Optional ByVal taxid As String = "not supplied", Optional ByVal WrNo As String = "not supplied",
                         Optional ByVal DatePaid As String = "not supplied", Optional ByVal HoldFlag As String = "not supplied")
        Try
            If Not taxid = "not supplied" Then tsslTaxID.Text = taxid
            If Not WrNo = "not supplied" Then tsslWarrantNo.Text = WrNo
            If Not DatePaid = "not supplied" Then tsslDatePaid.Text = DatePaid
            If Not HoldFlag = "not supplied" Then tsslHoldFlag.Visible = HPYesNoToBoolean(HoldFlag)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DisplayMode(ByVal theMode As DATA_FORM_MODE, Optional ByVal extraMessage As String = "") Implements IDataForm.DisplayMode
        ' If the status strip manager is missing, this tries to build it; failures in either step
        ' are swallowed, so showing the mode never throws.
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
    Public Sub GetData() Implements IDataForm.GetData

        ' New objects are created on each call, so records from an earlier GetData are replaced
        ' rather than added to.
        MyRCData = New RCPYMTInfo
        MyRCHeader = New RCPYMTInfo.RevCashHeaderRecord("")

        Try
            With MyRCHeader.RevCashHeader
                ' The audit fields start empty, with a 12/31/1899 date and a zero time.
                .AuditDate = #12/31/1899#
                .AuditId = ""
                .AuditTime = 0
                If _BatchData.booEnvironmentSet Then
                    ' The batch number is the first four characters of the combo text, so "0012
                    ' ..." gives 12; the text must begin with four digits or the conversion
                    ' throws.
                    .Batch = CInt(qcbBatchNumber.Text.Substring(0, 4))
                End If
                .DateEntered = __GlobalSoftwareDate
                .DatePaid = #12/31/1899#
                .DiNo = TELTANORClass.UserDiNo.PadLeft(2, "0")
                .Hold = ""
                .InvDate = qdpInvoiceDate.DateOnScreen
                .PaymentDueDate = qdpPaymentDue.Value
                .InvNo = qtbDescription.Text
                ' Autonumber blanks the number only outside EDIT_MODE; in edit mode the number on
                ' screen is kept.
                If _AutonumberOn AndAlso _mode <> DATA_FORM_MODE.EDIT_MODE Then
                    .No = ""
                Else
                    ' Pads the number to 6 characters, so "42" becomes "000042". With autonumber
                    ' on, an added RC's number is blank, and each detail copies that blank number.
                    .No = qtbTNXNo.Text.PadLeft(6, "0")
                End If

                .RefDist = TELTANORClass.UserDiNo.PadLeft(2, "0")
                .RefYear = TELTANORClass.UserYear.PadLeft(2, "0")
                .Rfu = ""
                .Tag = ""
                .TransType = TransType
                .VeAddrNo = UcVendorDisplay1.VendorAddress
                .Velposted = ""
                .VeNo = UcVendorDisplay1.VendorNumber
                .WrNo = qcbWarrantNo.Text 'this should always be blank and auto-filled in later
                .YrNo = TELTANORClass.UserYear.PadLeft(2, "0")
                If _mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.UPDATE_MODE Then
                    ' The XDd audit values are carried over from the loaded record only when its
                    ' number matches, so a header saved under a different number does not take
                    ' another record's audit data.
                    If _RCData._RevCashRCHeaderData.RevCashRCHeader.No = .No Then
                        .XDdAuditDate = _RCData._RevCashRCHeaderData.RevCashRCHeader.XDdAuditDate
                        .XDdAuditId = _RCData._RevCashRCHeaderData.RevCashRCHeader.XDdAuditId
                        .XDdAuditTime = _RCData._RevCashRCHeaderData.RevCashRCHeader.XDdAuditTime
                        .XDdStatus = _RCData._RevCashRCHeaderData.RevCashRCHeader.XDdStatus
                    End If

                End If
            End With
            MyRCData._RevCashHeaderData = MyRCHeader

            ' First pass: counts usable rows, leaving out the new-row placeholder and any row
            ' whose account is missing, blank or contains "?"; for example, 5 rows with one new
            ' row and one "?" account give 3 details.
            Dim MaxRow As Integer = qgPV.GetTotalRows
            Dim i As Integer
            For i = 0 To MaxRow - 1
                If qgPV.Rows(i).IsNewRow Then
                    'dont count the last row
                    MaxRow = MaxRow - 1
                ElseIf qgPV.GetCellValue(COLI_ACCTNUMBER, i) Is Nothing OrElse BlankStringValue(qgPV.GetCellValue(COLI_ACCTNUMBER, i).ToString) OrElse
                            InStr(qgPV.GetCellValue(COLI_ACCTNUMBER, i).ToString, "?") > 0 Then
                    MaxRow = MaxRow - 1
                End If
            Next i

            'Creating MyRCDetails array
            ReDim MyRCDetails(0 To MaxRow - 1)
            ' j indexes the compact detail array, so skipped rows leave no gaps; with no usable
            ' rows the array is empty and nothing is added.
            Dim j As Integer = -1

            For i = 0 To qgPV.GetTotalRows - 1

                If qgPV.Rows(i).IsNewRow Then
                    ' The new-row placeholder is the grid's last row, so nothing after it needs
                    ' checking.
                    Exit For
                ElseIf qgPV.GetCellValue(COLI_ACCTNUMBER, i) IsNot Nothing AndAlso Not BlankStringValue(qgPV.GetCellValue(COLI_ACCTNUMBER, i).ToString) AndAlso
                            InStr(qgPV.GetCellValue(COLI_ACCTNUMBER, i).ToString, "?") <= 0 Then   'ignore anything with "?" in it

                    j = j + 1
                    MyRCDetails(j) = New RCPYMTInfo.RevCashDetailRecord("")

                    With MyRCDetails(j).RevCashDetail
                        ' The account is routed through the account control so that its ClipText
                        ' supplies the account class value; the control is left holding the last
                        ' row's account.
                        qacAccount.Text = qgPV.GetCellValue(COLI_ACCTNUMBER, i).ToString
                        .Acctclass = qacAccount.ClipText
                        ' The payment, check number and transaction date cells are converted
                        ' directly, so a blank or non-numeric cell throws and the whole GetData
                        ' fails.
                        .Amount = CDbl(qgPV.GetCellValue(COLI_PAYMENT, i).ToString)
                        .CheckNo = GetFixedLengthString(CInt(qgPV.GetCellValue(COLI_CHECKNO, i).ToString), 8, "0", False)
                        ' The line number comes from the grid row index, not from j, so row index
                        ' 3 gives "0004" even when earlier rows were skipped.
                        .LineNo = String.Format("{0:0000}", i + 1)
                        .No = MyRCHeader.RevCashHeader.No
                        .OverrideTrans = "N" 'No Override for Revolving Cash
                        ' A row is marked as an override only in override mode and only when its
                        ' Tag formats as "W".
                        If _IsOverrideMode AndAlso Format(qgPV.Rows(i).Tag, "") = "W" Then .OverrideTrans = "Y"
                        If qgPV.GetCellValue(COLI_1099, i) IsNot Nothing Then
                            .Rc1099Flag = qgPV.GetCellValue(COLI_1099, i).ToString
                        Else
                            .Rc1099Flag = ""
                        End If
                        .RefDist = TELTANORClass.UserDiNo
                        .RefYear = TELTANORClass.UserYear
                        .Rfu = ""
                        .Tag = ""
                        .TransDate = CDate(qgPV.GetCellValue(COLI_TRANSDATE, i).ToString)
                        .VeAddrNo = ""
                        .Velposted = ""

                        ' For transaction type "B" the grid's vendor cells are ignored and every
                        ' line gets the fixed balance-increase vendor.
                        If TransType = "B" Then
                            .Vendor = "000000"
                            .VendorDesc = "Increase Balance"
                        Else
                            If qgPV.GetCellValue(COLI_VENDORNUMBER, i) IsNot Nothing Then
                                .Vendor = qgPV.GetCellValue(COLI_VENDORNUMBER, i).ToString
                            Else
                                .Vendor = ""
                            End If
                            If qgPV.GetCellValue(COLI_VENDORNAME, i) IsNot Nothing Then
                                .VendorDesc = qgPV.GetCellValue(COLI_VENDORNAME, i).ToString
                            Else
                                .VendorDesc = ""
                            End If
                            ' A vendor name typed without a vendor number gets the number
                            ' "000000".
                            If .Vendor.Trim = "" And .VendorDesc.Trim <> "" Then
                                .Vendor = "000000"
                            End If
                        End If
                    End With

                End If

            Next i
            MyRCData._RevCashDetailData = MyRCDetails
        Catch ex As Exception
            ' The exception is rethrown unchanged, and the total display below is skipped when
            ' GetData fails.
            Throw
        End Try

        DisplayTotalPayment()

    End Sub


    Public Sub GetData(ByVal parms As Object) Implements IDataForm.GetData

    End Sub

    Property HatchColor As System.Drawing.Color
        Get

        End Get
        Set(ByVal Value As System.Drawing.Color)

        End Set
    End Property

    ReadOnly Property ID As String
        Get
            Return ""
        End Get
    End Property

    Property IsDirty As Boolean
        Get
            Return _IsDirty
        End Get
        Set(ByVal Value As Boolean)
            _IsDirty = Value
        End Set
    End Property

    Public Overloads Property Mode As DATA_FORM_MODE
        Get
            Return _mode
        End Get
        Set(value As DATA_FORM_MODE)
            ' Confirmation is asked only when switching away from an active mode with unsaved
            ' edits; if it is declined, nothing changes. Otherwise, even setting the same mode
            ' clears the dirty flag and calls SetFY again.
            If value <> _mode Then
                If _mode <> DATA_FORM_MODE.NO_FORM_MODE Then
                    If _IsDirty = True Then
                        If ConfirmChangeOfMode(_mode, value) = False Then Exit Property
                    End If
                End If
            End If

            _mode = value
            _IsDirty = False
            SetFY()
        End Set
    End Property
#End Region 'public functions

End Class
