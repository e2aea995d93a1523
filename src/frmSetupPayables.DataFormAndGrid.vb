' Implements the data form interface for one payables record. It shows the record in text boxes,
' the vendor control and a one-row grid, reads those controls back into a fresh record, and sends
' add, change or delete requests through PCL010Manager over the socket proxy. Mode drives most
' paths: setting Mode runs SetFormMode, and DisplayPayablesRecord, GetData and SaveData each
' branch on add, change or view mode. SaveData calls GetData and then ValidateData before building
' a request buffer, and on the cancel path it moves focus to whichever control's _focus flag is
' True. Grid handlers validate the account column, resolve pseudo codes into account classes and
' format the payment cell as dollars, while _currPayablesRecord, _currFY and the dirty flag are
' shared across all of these.
#Region "Imports statements"

Imports TELTANORSystem.Databases

Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase

#End Region

Partial Public Class frmSetupPayables
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region "Member variables"

#End Region
#Region "Private methods"

    ''' <summary>
    ''' Clears the form and sets up the account control before anything else, so a blank add form
    ''' still gets its fiscal year, date and banner even when there is no record to show.
    ''' </summary>
    Private Sub DisplayPayablesRecord()
        ClearForm()
        ' Set up the account boxes
        SetUpAccountClass(qacAccount, MyDistrict, True)
        ' The year banner is shown only in add mode and hidden in every other mode.
        qlAddingInYear.Visible = Mode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE

        If Mode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then
            ' Assigning through the CurrFY property also runs SelectFiscalYear, which writing
            ' _currFY directly would skip.
            CurrFY = EntryPoint._mainForm.currFY
            UpdateSoftwareDate(qdpInvoiceDate, _currFY)

            qlAddingInYear.Text = "Establishing a Payable in year " & GetFullYear(CurrFY)
        End If

        If Mode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE AndAlso _AutonumberOn Then
            ' This placeholder is never copied back into the record, because GetData skips the
            ' number box in add mode when autonumbering is on.
            qtbPayablesNumber.Text = "*AUTO*"

            ' Both branches stop here when there is no record, so the remaining fields keep
            ' whatever ClearForm left in them.
            If CurrPayablesRecord Is Nothing Then Exit Sub
        Else
            If CurrPayablesRecord Is Nothing Then Exit Sub

            qtbPayablesNumber.Text = CurrPayablesRecord.Value.No
        End If
        ' Display contract info fields.

        qtbDescription.Text = CurrPayablesRecord.Value.Desc
        txtPONumber.Text = CurrPayablesRecord.Value.PoNo

        VendorNumber = CurrPayablesRecord.Value.VeNo
        VendorAddress = CurrPayablesRecord.Value.VeAddrNo

        ' A DateStamp the picker rejects is ignored, so the picker keeps the date it already had,
        ' which in add mode is the one set by UpdateSoftwareDate.
        Try
            qdpInvoiceDate.Value = CurrPayablesRecord.Value.DateStamp
        Catch ex As Exception

        End Try

        ' qacAccount is used here as a formatter that turns the stored account class into display
        ' form; GetData reverses this with ClipText.
        Dim strAcctNumber As String = qacAccount.FormatAcct(CurrPayablesRecord.Value.Acctclass)
        With qgPV
            ' Row 0 must exist before SetCellValue, which takes column then row. Columns 1, 2 and
            ' 3 hold account, amount and status, and GetData reads account and amount back from
            ' the same positions.
            If .RowCount < 1 Then
                .AddRow()
            End If

            .SetCellValue(1, 0, strAcctNumber)

            ' For example, an amount of 1234.5 shows as "1234.50" and 0.5 shows as "0.50".
            .SetCellValue(2, 0, Format(CurrPayablesRecord.Value.Amount, "#0.00"))

            .SetCellValue(3, 0, CurrPayablesRecord.Value.Status)

            ' Committing makes the grid hold these values before the user starts editing.
            .CommitEdit(DataGridViewDataErrorContexts.Commit)
        End With

        lblAuditInfo.Text = GetAuditInfo(CurrPayablesRecord.Value.AuditDate, _
                                       CurrPayablesRecord.Value.AuditTime, _
                                       CurrPayablesRecord.Value.AuditId)

    End Sub

    ' 02/11/2013 TFS 13800
    Private Function ValidateAccount(ByVal RowIndex As Integer, ByRef sMsg As String) As Boolean
        ' This static local keeps its value between calls on this form, so re-entry is blocked.
        ' While it is set, any nested call, for example one raised by setting qacAccount.Text,
        ' returns True without checking. Finally always resets it, even on the early Return False.
        Static _blnCurrentGridIsValidating As Boolean

        Dim sCaller As String = "frmSetupPayables.ValidateAccount[" & RowIndex.ToString & "]"
        ' In change mode, users who cannot change the record or who are inspect-only skip
        ' validation and get True, so account errors never block them.
        If Mode = TELTANOREnumerations.DATA_FORM_MODE.CHANGE_MODE Then
            If UserSecurityManager.USERSEC_PCL010.CanChange = False OrElse UserSecurityManager.USERSEC_PCL010.IsInspectOnly Then
                Return True
            End If
        End If

        If _blnCurrentGridIsValidating Then Return True

        _blnCurrentGridIsValidating = True

        Dim strResult As String = ""
        Dim strTestingAccount As String = ""

        Try
            With qgPV
                ' A DBNull cell leaves strResult empty, and that empty value is still passed on to
                ' ValidateAccountClass.
                If Not qgPV.GetCellValue(qgPV.Columns("colAcctNumber").Index, RowIndex) Is System.DBNull.Value Then
                    strTestingAccount = qgPV.GetCellValue(qgPV.Columns("colAcctNumber").Index, RowIndex).ToString

                    qacAccount.Text = strTestingAccount

                    ' ClipText gives the unformatted account class, which is the form
                    ' ValidateAccountClass checks and the record stores.
                    strResult = qacAccount.ClipText()
                End If

                Dim strPrompt As String = ""

                sMsg = ""
                ' On failure the validator's prompt goes back through sMsg for the caller to
                ' display; the literal arguments are passed unchanged.
                If ValidateAccountClass(TELTANORClass.UserDiNo, TELTANORClass.UserYear, "EP", strResult, strPrompt, False, 0, "-1", Nothing, sCaller) = False Then
                    sMsg = strPrompt
                    Return False
                End If
            End With

            ' 04/27/2007 - Bug 5112 Reformat the account below
            PopulateAccountClassCombo(qacAccount, strTestingAccount, False)
        Catch ex As Exception
            ' Any exception becomes a failed validation, with its message returned as the text to
            ' show.
            sMsg = ex.Message
            Return False
        Finally
            _blnCurrentGridIsValidating = False
        End Try

        Return True
    End Function
#End Region
#Region "IDataForm implementation"

    ''' <summary>
    ''' Counterpart of SetDirtyFlag: it clears the flag and blanks the "tsiDirty" status item when
    ''' that item exists. It raises no event.
    ''' </summary>
    Friend Sub ClearDirtyFlag() Implements IDataForm.ClearDirtyFlag
        _isDirty = False

        If Not _SSManager Is Nothing AndAlso _SSManager.UpperStatusStrip.Items.ContainsKey("tsiDirty") Then
            _SSManager.UpperStatusStrip.Items("tsiDirty").Text = ""
        End If
    End Sub

    Friend Sub CloseForm() Implements IDataForm.CloseForm
        Me.Close()
    End Sub

    Friend Sub CloseForm(ByVal caller As Object) Implements IDataForm.CloseForm
        ' The requester is stored before closing so it is available while the close runs.
        _closeCaller = caller

        CloseForm()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then asks PCL010Manager whether the record may be deleted, passing
    ''' DisplayStatus so any reason can be shown. Only after both checks pass does it send the
    ''' delete request, and it returns True only when the result reports no error.
    ''' </summary>
    Friend Function DeleteData() As Boolean Implements IDataForm.DeleteData
        If MsgBox("Are you sure you want to delete this record?", _
             MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.No Then

            Return False
        End If

        If PCL010Manager.CanPayablesRecordBeDeleted(_currPayablesRecord, AddressOf DisplayStatus) = False Then

            Return False
        End If

        ' The buffer takes the current record, a literal False and the override mode, in the same
        ' shape as the add and change buffers.
        Dim RBuf As PCL010Manager.DeletePayablesRequestBuffer = New PCL010Manager.DeletePayablesRequestBuffer(_currPayablesRecord, _
                                                                               False, _
                                                                               _IsOverrideMode)

        Dim ri As PCL010Manager.DeletePayablesResultInfo = PCL010Manager.DeletePayablesRecord(EntryPoint._MySocketProxy, RBuf)

        ' The result text is shown whether or not the delete succeeded.
        DisplayStatus(ri.ToString)

        Return Not ri.HasErrorOccurred
    End Function

    ''' <summary>
    ''' The data argument is ignored; all overloads lead to the parameterless versions.
    ''' </summary>
    Friend Function DeleteData(ByVal data As Object) As Boolean Implements IDataForm.DeleteData
        Return DeleteData()
    End Function

    Friend Sub DisplayData() Implements IDataForm.DisplayData
        DisplayPayablesRecord()
    End Sub

    Friend Sub DisplayData(ByVal data As Object) Implements IDataForm.DisplayData
        DisplayData()
    End Sub

    Friend Sub DisplayData(ByVal data As Object, ByVal mode As TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.DisplayData
        ' Setting Mode first runs SetFormMode, so the mode-specific layout is in place before the
        ' fields are filled.
        Me.Mode = mode

        DisplayData()
    End Sub

    Friend Sub GetData() Implements IDataForm.GetData
        ' In view mode the held record is left exactly as it is.
        If _mode = TELTANOREnumerations.DATA_FORM_MODE.VIEW_MODE Then


        Else
            ' Get the contents of the component fields directly
            ' into their corresponding data fields
            If _currPayablesRecord Is Nothing Then
                ' Each call replaces the wrapper object instead of editing the held one; when a
                ' record exists, the new wrapper starts from its current Value.
                _currPayablesRecord = New PCL010Manager.PayablesDetail()
            Else
                _currPayablesRecord = New PCL010Manager.PayablesDetail(_currPayablesRecord.Value)
            End If
            FormatNumericFields()

            ' Committing a pending cell edit lets GetCellValue read what the user typed.
            qgPV.CommitEdit(DataGridViewDataErrorContexts.Commit)

            ' Edits go to this local payablesRecord and reach _currPayablesRecord only when it is
            ' wrapped again at the end of this branch.
            Dim payablesRecord As Databases.GLDSYS.EST_PAYABLES = _currPayablesRecord.Value

            With payablesRecord


                ' All district and year fields, including the PO and reference ones, come from the
                ' user's district and _currFY rather than from the screen.
                .DiNo = TELTANORClass.UserDiNo
                .PoRefDist = .DiNo ' 06-14-2019 Bug # 21290
                .YrNo = _currFY
                .PoRefYear = .YrNo
                .RefDist = .DiNo
                .RefYear = .YrNo

                ' In add mode with autonumbering the number box holds "*AUTO*", so .No keeps the
                ' value it started with.
                If Not (Mode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE And _AutonumberOn) Then
                    .No = qtbPayablesNumber.Text
                End If
                .Desc = qtbDescription.Text
                ' The PO number is trimmed and fixed to six characters, using '0' as the pad
                ' character.
                .PoNo = CoreRoutines.GetFixedLengthString(Trim(txtPONumber.Text), 6, "0"c, False)
                .DateStamp = qdpInvoiceDate.DateOnScreen

                .VeNo = VendorNumber
                .VeAddrNo = VendorAddress
                ' The formatted grid text is passed through qacAccount so ClipText yields the
                ' stored form. An empty cell throws on ToString and is swallowed, which leaves
                ' Acctclass unchanged.
                Try
                    qacAccount.Text = qgPV.GetCellValue(1, 0).ToString
                    .Acctclass = qacAccount.ClipText
                Catch ex As Exception

                End Try
                ' A cell text such as "1234.50" converts to 1234.5; a value that cannot convert
                ' throws, and the amount keeps its previous value.
                Try
                    .Amount = CType(qgPV.GetCellValue(2, 0), Double)
                Catch ex As Exception

                End Try

            End With

            _currPayablesRecord = New PCL010Manager.PayablesDetail(payablesRecord)
        End If
    End Sub

    Friend Sub GetData(ByVal parms As Object) Implements IDataForm.GetData
        GetData()
    End Sub

    ''' <summary>
    ''' Clears every focus flag, ends grid editing and moves focus off the grid, so pending cell
    ''' validation runs before any data is read. View mode returns True without saving; other modes
    ''' disable the form while the request is sent.
    ''' </summary>
    Friend Function SaveData() As Boolean Implements IDataForm.SaveData
        Dim blnValid = True

        Try
            _focusVendor = False
            _focusAccount = False
            _focusAmount = False
            _focusCLNumber = False
            _focusPONumber = False
            _focusInvoiceDate = False

            qgPV.EndEdit()

            ' Sends focus to row 0's account cell and then to a text box; leaving the grid this
            ' way fires its cell validation handlers.
            qgPV.GotoCell(0, 1, True)

            If qtbPayablesNumber.CanFocus() Then
                qtbPayablesNumber.Focus()
            ElseIf qtbDescription.CanFocus() Then
                qtbDescription.Focus()
            End If
            ' DoEvents runs those validation and focus events now, before GetData reads the
            ' controls.
            Application.DoEvents()

            If _mode = TELTANOREnumerations.DATA_FORM_MODE.VIEW_MODE Then
                Return True
            End If

            ' Finally re-enables the form on every exit from this Try, including Return and GoTo.
            Me.Enabled = False

            If _mode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then
                GetData()

                If ValidateData() = False Then
                    blnValid = False
                    ' GoTo leaves the Try block, so Finally re-enables the form before the Cancel
                    ' block runs.
                    GoTo Cancel
                End If

                Dim RBuf As PCL010Manager.AddPayablesRequestBuffer = New PCL010Manager.AddPayablesRequestBuffer(_currPayablesRecord, _
                                                                                       False, _
                                                                                       _IsOverrideMode)

                Dim ri As PCL010Manager.AddPayablesResultInfo = PCL010Manager.AddPayablesRecord(EntryPoint._MySocketProxy, RBuf)

                ' The result text is also kept in _SaveResultMsg.
                _SaveResultMsg = ri.ToString

                DisplayStatus(_SaveResultMsg)

                ' Returning here skips the Cancel block for any completed request, even one that
                ' reported errors.
                Return Not ri.HasErrorOccurred
            Else    ' _mode = CHANGE_MODE
                GetData()

                If ValidateData() = False Then
                    blnValid = False
                    GoTo Cancel
                End If
                ' Update the record
                Dim RBuf As PCL010Manager.ChangePayablesRequestBuffer = New PCL010Manager.ChangePayablesRequestBuffer(_currPayablesRecord, _
                                                                                       False, _
                                                                                       _IsOverrideMode)

                Dim ri As PCL010Manager.ChangePayablesResultInfo = PCL010Manager.ChangePayablesRecord(EntryPoint._MySocketProxy, RBuf)

                _SaveResultMsg = ri.ToString

                DisplayStatus(_SaveResultMsg)

                Return Not ri.HasErrorOccurred
            End If
        Catch ex As Exception
            ' After an exception control falls through to the Cancel block and returns False.
            blnValid = False
        Finally
            Me.Enabled = True
        End Try

' Reached only after a validation failure or an exception. Focus goes to the first flag that is
' True, checked in this order: vendor, account, amount, number, PO, invoice date. If no flag is
' True, focus stays where it is.
Cancel:
        Try
            If _focusVendor Then
                UcVendorDisplay1.FocusVendorNumber()
            ElseIf _focusAccount Then
                Try
                    If qgPV.CanFocus Then
                        qgPV.Focus()

                        qgPV.GotoCell(0, 1, True)

                        ' Deselecting the row leaves only the chosen cell highlighted rather than
                        ' the whole row.
                        qgPV.CurrentRow.Selected = False

                        qgPV.CurrentCell = qgPV.Rows(0).Cells(1)
                    End If
                Catch ex As Exception

                End Try
            ElseIf _focusAmount Then
                Try
                    If qgPV.CanFocus Then
                        qgPV.Focus()

                        qgPV.GotoCell(0, 2, True)

                        qgPV.CurrentRow.Selected = False

                        qgPV.CurrentCell = qgPV.Rows(0).Cells(2)
                    End If
                Catch ex As Exception

                End Try
            ElseIf _focusCLNumber Then
                If qtbPayablesNumber.CanFocus Then
                    qtbPayablesNumber.Focus()
                End If
            ElseIf _focusPONumber Then
                If txtPONumber.CanFocus Then
                    txtPONumber.Focus()
                End If
            ElseIf _focusInvoiceDate Then
                If qdpInvoiceDate.CanFocus Then
                    ' With forward set to False, this selects the tab stop before the date picker,
                    ' without wrapping.
                    Me.SelectNextControl(qdpInvoiceDate, False, True, True, False)
                End If
            End If
        Catch ex As Exception
        End Try

        ' False here means validation failed or an exception occurred.
        Return blnValid

    End Function

    Friend Function SaveData(ByVal data As Object) As Boolean Implements IDataForm.SaveData
        Return SaveData()
    End Function

    ''' <summary>
    ''' Marks the form dirty only after loading has finished, outside view mode, while not closing
    ''' and when validation is not being skipped. It writes _isDirty directly, so unlike the IsDirty
    ''' setter it raises no DataObjectChanged.
    ''' </summary>
    Private Sub SetDirtyFlag() Implements IDataForm.SetDirtyFlag
        If _loadFormDone AndAlso _mode <> TELTANOREnumerations.DATA_FORM_MODE.VIEW_MODE AndAlso _FormIsClosing = False AndAlso _SkipValidation = False Then
            _isDirty = True

            If Not _SSManager Is Nothing AndAlso _SSManager.UpperStatusStrip.Items.ContainsKey("tsiDirty") Then
                _SSManager.UpperStatusStrip.Items("tsiDirty").Text = "*"
            End If
        End If
    End Sub

    Friend Sub ShowForm(ByVal caller As Object) Implements IDataForm.ShowForm
        ' A caller that is a Form becomes the owner and the CallingForm; any other caller,
        ' including Nothing, gets an unowned form and clears _callingForm.
        Dim callerForm As System.Windows.Forms.Form = TryCast(caller, System.Windows.Forms.Form)

        If Not callerForm Is Nothing Then
            _callingForm = callerForm

            Me.Show(callerForm)
        Else
            _callingForm = Nothing

            MyBase.Show()
        End If
    End Sub

    Friend Sub ShowForm(ByVal caller As Object, ByVal mode As TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.ShowForm
        Me.Mode = mode

        ShowForm(caller)
    End Sub

#End Region
#Region "IDataForm properties"

    ''' <summary>
    ''' Loads the district lazily. The first read with no GlDiNo fetches it from the server for the
    ''' user's district and CurrFY, filling CurrFY from the main form if needed; later reads return
    ''' the cached record.
    ''' </summary>
    Private Property MyDistrict() As Databases.GLDSYS.DISTRICT
        Get
            If _MyDistrict.GlDiNo Is Nothing Then
                If CurrFY Is Nothing Then
                    CurrFY = EntryPoint._mainForm.currFY
                End If

                _MyDistrict = GlobalServerCalls.CallForDistrictRecord(TELTANORClass.UserDiNo, CurrFY)
            End If

            Return _MyDistrict
        End Get
        Set(ByVal Value As Databases.GLDSYS.DISTRICT)
            _MyDistrict = Value
        End Set
    End Property
    ' 02/01/2013 - TFS 13696
    Public ReadOnly Property ApplicationWritable() As Boolean
        Get
            Return _ApplicationWritable
        End Get
    End Property
    ' 02/14/2013 - TFS 14114
    Public ReadOnly Property CallingForm As Form
        Get
            Return _callingForm
        End Get
    End Property
    ' 01/31/2013
    ' Bug TFS 13691
    ' This one was REALLY tricky.  The problem was deeper than it looked.
    ' In order to guarantee that the FY is set to the SSManager, and AutonumberOn
    ' it is imperative that the caller method adequately sets the mode PRIOR to
    ' "ShowForm" is called.  Otherwise the form Load will blow past this set
    ' and then callings for Autonumber will fail.
    ' Of course, the next problem is a signature problem with the data form interface.
    ' Under the interface, the caller party only sends the form reference and that is
    ' pushed back up because of the ISP.  The only other alternative is to request a server
    ' bounce to get the answer.  I chose not to go that route, which means that the only
    ' choice is to go to the interface and fix the signature for the showform calls.
    ' Additionally, many of the calls that go to properties on the form also blow over
    ' because the interface is expecting to see the caller party to do things like call the
    ' server for the autonumber provision.

    Public Property CurrFY As String
        Get
            Return _currFY
        End Get
        Set(ByVal value As String)
            _currFY = value

            ' Runs on every assignment through this property; tcbFY_SelectedIndexChanged writes
            ' the field directly and so does not run it.
            SelectFiscalYear(_currFY)

        End Set
    End Property

    Friend Property CurrPayablesRecord() As PCL010Manager.PayablesDetail
        Get
            Return _currPayablesRecord
        End Get
        Set(ByVal Value As PCL010Manager.PayablesDetail)
            _currPayablesRecord = Value
        End Set
    End Property

    Friend Property CurrVendorAddtlAddresses() As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord)
        Get
            Return _currVendorAddtlAddresses
        End Get
        Set(ByVal Value As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord))
            _currVendorAddtlAddresses = Value
        End Set
    End Property

    Friend Property CurrVendorRecord() As GlobalServerCalls.VendorRecord
        Get
            ' The getter reads the vendor control's record, but the setter only pushes its number,
            ' which clears the control when the record or its number is Nothing.
            Return UcVendorDisplay1.CurrVendorRecord
        End Get
        Set(ByVal Value As GlobalServerCalls.VendorRecord)
            If Value IsNot Nothing AndAlso Value.Value.No IsNot Nothing Then
                UcVendorDisplay1.VendorNumber = Value.Value.No
            Else
                UcVendorDisplay1.VendorNumber = ""
            End If
        End Set
    End Property

    Friend Property HatchColor() As Color
        Get
            Return _hatchColor
        End Get
        Set(ByVal Value As Color)
            _hatchColor = Value
        End Set
    End Property
    ' 02/01/2013 - TFS 13696
    Friend ReadOnly Property ID() As String
        Get
            ' The form name joined by "." to the text for the current mode.
            Return Me.Name & "." & ModeString(Me.Mode)
        End Get
    End Property

    Friend Property IsDirty() As Boolean
        Get
            Return _isDirty
        End Get
        Set(ByVal Value As Boolean)
            _isDirty = Value

            ' Only setting True raises DataObjectChanged; setting False notifies no one.
            If Value Then
                RaiseEvent DataObjectChanged(Me, System.EventArgs.Empty)
            End If
        End Set
    End Property

    Friend Property Mode() As TELTANOREnumerations.DATA_FORM_MODE
        Get
            Return _mode
        End Get
        Set(ByVal Value As TELTANOREnumerations.DATA_FORM_MODE)
            _mode = Value

            SetFormMode()
        End Set
    End Property

    Friend ReadOnly Property CurrDataObject() As Object
        Get
            ' The same object as CurrPayablesRecord, exposed as Object for the interface.
            Return _currPayablesRecord
        End Get
    End Property
    ' 02/01/2013 - TFS 13696
    Public ReadOnly Property NodeWritable() As Boolean
        Get
            Return _NodeWritable
        End Get
    End Property

#End Region
#Region "Public Properties"
    Public Property VendorAddress() As String
        Get
            ' Vendor number and address live only in UcVendorDisplay1; the form stores no copy.
            Return UcVendorDisplay1.VendorAddress
        End Get
        Set(ByVal Value As String)
            UcVendorDisplay1.VendorAddress = Value
        End Set
    End Property

    Public Property VendorNumber() As String
        Get
            Return UcVendorDisplay1.VendorNumber
        End Get
        Set(ByVal Value As String)
            UcVendorDisplay1.VendorNumber = Value
        End Set
    End Property

    Private ReadOnly Property VendorValid() As Boolean
        Get
            Return UcVendorDisplay1.IsVendorValid
        End Get
    End Property
#End Region
#Region "qgPV event handlers"

    Private Sub qgPV_CellValidated( _
            ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.DataGridViewCellEventArgs _
        ) Handles qgPV.CellValidated

        ' Handles only the account column. The static guard stops re-entry while ValidateAccount
        ' or DisplayStatus raises further grid events.
        Static blnGridIsValidating As Boolean

        If blnGridIsValidating = False AndAlso e.ColumnIndex = qgPV.Columns("colAcctNumber").Index Then
            blnGridIsValidating = True
            ' 02/01/2013 - TFS 13807
            ' HOT FIX - Restore ValidateAccount
            Dim strMsg As String = ""

            ' The old message is cleared first so it does not linger after a valid account.
            DisplayStatus("")
            If ValidateAccount(e.RowIndex, strMsg) Then
                ' Nothing to do
            Else
                DisplayStatus(strMsg)
            End If

            blnGridIsValidating = False
        End If
    End Sub

    Private Sub qgPV_CellValidating( _
            ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) _
    Handles qgPV.CellValidating


        Try
            ' For the payment column, the edited text is formatted by FormatAsDollar within plus
            ' or minus 999,999,999.99 and written to row 0, the row DisplayPayablesRecord fills.
            ' Errors are ignored and e.Cancel is never set, so leaving the cell is never blocked.
            If e.ColumnIndex = qgPV.Columns("colPayment").Index() Then
                Dim val As String = ""
                Try
                    qgPV.EndEdit()

                    val = qgPV.Rows(e.RowIndex).Cells(e.ColumnIndex).EditedFormattedValue.ToString()
                Catch ex As Exception

                End Try

                If Not String.IsNullOrEmpty(val) Then
                    Try
                        Dim f As String = FormatAsDollar(val, 999999999.99D, -999999999.99D, False)

                        qgPV.SetCellValue(e.ColumnIndex, 0, f)
                        qgPV.EndEdit()
                    Catch ex As Exception

                    End Try
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub qgPV_EditingControlShowing( _
           ByVal sender As System.Object, _
           ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs _
       ) Handles qgPV.EditingControlShowing

        ' The grid shows its editing control again for each edit. Removing the handler before
        ' adding it keeps one Validating subscription; the editor also gets the column's font and
        ' the recent-accounts list when that list is not empty.
        Dim ctl As TELTANORAccountClass = TryCast(e.Control, TELTANORAccountClass)

        If Not ctl Is Nothing Then
            Try
                RemoveHandler ctl.Validating, AddressOf HandleAccountClassCellValidating
            Catch ex As Exception

            End Try

            Try
                AddHandler ctl.Validating, AddressOf HandleAccountClassCellValidating
            Catch ex As Exception
            End Try

            Try
                ctl.Font = New System.Drawing.Font(qgPV.Columns("colAcctNumber").DefaultCellStyle.Font.Name, qgPV.Columns("colAcctNumber").DefaultCellStyle.Font.SizeInPoints)

                With ctl

                    If Not modGlobal.__mruAccounts Is Nothing AndAlso modGlobal.__mruAccounts.Length > 0 Then
                        .LoadList(modGlobal.__mruAccounts)
                    End If

                End With
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs when the account editor is validated, and only acts in pseudo mode on non-empty text.
    ''' The server resolves the text into an account class; on failure the user is told and the row
    ''' is recorded. On success the editor leaves pseudo mode, the cell gets the formatted account
    ''' and ValidateAccountClass checks it. It never cancels the event.
    ''' </summary>
    Private Sub HandleAccountClassCellValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim sCaller As String = "frmSetupPayables.HandleAccountClassCellValidating[]"

        Try
            DisplayStatus("")

            If Mode = TELTANOREnumerations.DATA_FORM_MODE.VIEW_MODE Then
                Return
            End If

            Dim ctl As TELTANORAccountClassEditingControl = TryCast(sender, TELTANORAccountClassEditingControl)

            If ctl Is Nothing Then Return

            ' 02/02/2013 - TFS 13789
            ' HOT FIX - Restore full pseudo code capabilities to grid.
            ' Started by warping the account class so that it auto-resolves at
            ' the cell level.
            If Not ctl.PseudoMode Then Return

            Dim sText As String = Trim(ctl.Text)

            If String.IsNullOrEmpty(sText) Then Return

            Dim sARC As String = GlobalServerCalls.GetResolvedAcctClassFromPseudoCode(EntryPoint._MySocketProxy, TELTANORClass.UserDiNo, TELTANORClass.UserYear, sText)

            ' -1 means no row is flagged; a row index is stored only when resolution or validation
            ' fails.
            _CurrentGridRow = -1
            If String.IsNullOrEmpty(sARC) Then
                DisplayStatus("Pseudo code '" & sText & "' could not be resolved")
                MsgBox("Pseudo code '" & sText & "' could not be resolved", MsgBoxStyle.Critical, "Pseudo code resolution failed")
                Try
                    _CurrentGridRow = ctl.EditingControlRowIndex
                Catch ex As Exception

                End Try
                Return
            End If

            Dim sFormattedRA As String = qacAccount.FormatAcct(sARC)

            ' If formatting gives an empty result, it returns quietly and leaves the editor in
            ' pseudo mode.
            If String.IsNullOrEmpty(sFormattedRA) Then Return

            Dim idx As Integer = ctl.EditingControlRowIndex

            ctl.ToggleAccountMode()

            qgPV.SetCellValue(qgPV.Columns("colAcctNumber").Index, idx, sFormattedRA)

            ' Now, re-validate the cell with the resolved account class
            ' 05/01/2009 - 9163 - Use new routine to handle pseudo-code..
            Try
                Dim strPrompt As String = ""

                If ValidateAccountClass(TELTANORClass.UserDiNo, TELTANORClass.UserYear, "EP", sARC, strPrompt, False, 0, "-1", Nothing, sCaller) = False Then
                    DisplayStatus(strPrompt)
                    _CurrentGridRow = idx
                Else
                    DisplayStatus("")
                End If

            Catch ex As Exception

            End Try

        Catch ex As Exception
        End Try
    End Sub

    Private Sub tcbFY_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tcbFY.SelectedIndexChanged
        ' For a combo text such as "2024", characters 3 and 4 give "24"; a text shorter than four
        ' characters throws.
        _currFY = tcbFY.Text.Substring(2, 2)

        UpdateSoftwareDate(qdpInvoiceDate, _currFY)
    End Sub

    ''' <summary>
    ''' Clicking any column other than the account column while the row's account cell is empty
    ''' sends the current cell back to that account cell; errors are ignored.
    ''' </summary>
    Private Sub qgPV_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgPV.CellClick
        Try
            If qgPV.CurrentCell IsNot Nothing AndAlso qgPV.CurrentCell.ColumnIndex <> 1 Then
                If qgPV.CurrentRow.Cells(1).Value Is System.DBNull.Value OrElse qgPV.CurrentRow.Cells(1).Value.ToString.Length = 0 Then
                    qgPV.CurrentCell = qgPV.Rows(qgPV.GetCurrentRow).Cells(1)
                End If
            End If
        Catch
        End Try
    End Sub

#End Region
End Class
