' Collects one revolving cash "increase balance" transaction from the user and saves it as a
' header plus a single detail record. Load decides whether numbers are assigned automatically,
' builds the status strips, loads the batch environment and open batches, and seeds the dates. The
' save menus and toolbar buttons all reach SaveData, which validates with ValidateRC, assembles
' the record with GetData and sends it with AddRCRecord. After a successful add, it searches for
' the new number and merges that row into the search results on the main form. Shared state links
' the steps: _IsDirty and the "tsiDirty" status label, the _SaveEnabled re-entry guard, and
' _IsAcctLookupDone, which the account lookup's UI handlers and its BackgroundWorker2 polling loop
' both read and write. _loadFormDone and _FormClosing fence off dirty marking before Load finishes
' and after closing starts.
Imports CybeLia.GlobalServerCalls
Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines

Public Class frmIncreaseRCBalance
    Implements IDataForm

#Region " Constants "

    ''' <summary>
    ''' Windows message identifiers; WndProc compares each incoming message only against WM_CLOSE.
    ''' </summary>
    Private Const WM_CLOSE As Integer = &H10
    Private Const WM_QUERYENDSESSION As Integer = &H11
    Private Const WM_QUIT As Integer = &H12
    Private Const WM_ENDSESSION As Integer = &H16
    ''' <summary>
    ''' Format for the vendor discount field: at least one integer digit, one fixed decimal and a
    ''' second optional one, so 3 shows as "3.0", 0.5 as "0.5" and 1.256 as "1.26".
    ''' </summary>
    Private Const STR_00 As String = "0.0#"

#End Region

    ''' <summary>
    ''' Only WndProc sets this, only FormClosing clears it (when the user declines to close), and
    ''' only SetDirtyFlag reads it.
    ''' </summary>
    Private _SkipValidation As Boolean

    ''' <summary>
    ''' Every message still reaches the base class after the close check, so normal window handling
    ''' is unchanged.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Once a close message has arrived, SetDirtyFlag stops marking the form dirty, until the
        ' user declines the close in FormClosing.
        If m.Msg = WM_CLOSE Then
            _SkipValidation = True
        End If
        MyBase.WndProc(m)
    End Sub

#Region " IDataForm Events and Event Handlers"
    Public Event DataFormClosed As IDataForm.DataFormClosedEventHandler Implements IDataForm.DataFormClosed
    Public Event DataFormClosing As IDataForm.DataFormClosingEventHandler Implements IDataForm.DataFormClosing
    Public Event DataFormShown As IDataForm.DataFormShownEventHandler Implements IDataForm.DataFormShown

    Public Event DataObjectChanged As IDataForm.DataObjectChangedEventHandler Implements IDataForm.DataObjectChanged

#End Region

#Region " IDataForm Methods @Implementation"

    ''' <summary>
    ''' Resets the flag and blanks the "*" marker that SetDirtyFlag writes; the early returns let
    ''' this run before SetUpStatusStrips has created the strip or its "tsiDirty" label without
    ''' failing.
    ''' </summary>
    Public Sub ClearDirtyFlag() Implements IDataForm.ClearDirtyFlag
        _IsDirty = False
        If _SSManager Is Nothing Then Return
        If Not _SSManager.UpperStatusStrip.Items.ContainsKey("tsiDirty") Then Return
        _SSManager.UpperStatusStrip.Items.Item("tsiDirty").Text = ""

    End Sub

    ''' <summary>
    ''' ResetValues ends by clearing the dirty flag, so a cleared form is not reported as changed.
    ''' </summary>
    Public Sub ClearForm() Implements IDataForm.ClearForm
        ResetValues()
    End Sub

    Public Sub CloseForm() Implements IDataForm.CloseForm
        If _IsDirty Then

        Else

        End If
    End Sub

    Public Sub CloseForm(ByVal caller As Object) Implements IDataForm.CloseForm
        If _IsDirty Then

        Else

        End If
    End Sub

    ReadOnly Property CurrDataObject() As Object
        Get
            Return Nothing
        End Get
    End Property

    Public Function DeleteData() As Boolean Implements IDataForm.DeleteData

        Return False
    End Function

    Public Function DeleteData(ByVal data As Object) As Boolean Implements IDataForm.DeleteData

        Return False
    End Function

    Public Sub DisplayData() Implements IDataForm.DisplayData
    End Sub

    Public Sub DisplayData(ByVal data As Object) Implements IDataForm.DisplayData
    End Sub

    Public Sub DisplayData(ByVal data As Object, ByVal mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.DisplayData
    End Sub

    ''' <summary>
    ''' Non-blank messages are also recorded under the form's title through AddDisplayedMessage,
    ''' while every message, blank or not, goes to the status strip, so DisplayStatus("") clears the
    ''' strip without adding a record.
    ''' </summary>
    Public Sub DisplayStatus(ByVal msg As String) Implements IDataForm.DisplayStatus
        If Trim(msg) <> "" Then
            AddDisplayedMessage("Increase Revolving Cash Balance", msg)
        End If
        If (Not _SSManager Is Nothing) Then
            _SSManager.setStatusMessage(msg)
        End If

    End Sub

    ''' <summary>
    ''' Creates the status strips on demand if they are missing; SetUpStatusStrips itself calls back
    ''' here only after assigning _SSManager, so that path does not re-enter SetUpStatusStrips.
    ''' Errors from either step are swallowed, leaving the mode panel unchanged.
    ''' </summary>
    Private Sub DisplayMode(ByVal theMode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE, Optional ByVal extraMessage As String = "") Implements IDataForm.DisplayMode
        If _SSManager Is Nothing Then
            Try
                SetUpStatusStrips()
            Catch ex As Exception
            End Try
        End If
        Try
            _SSManager.DataAccessModePanel.Visible = True
            ' Panel text is the mode's display string with extraMessage appended directly, with no
            ' separator added.
            _SSManager.DataAccessModePanel.Text = ModeString(theMode) + extraMessage
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilt from scratch by every GetData call and then handed to AddRCRecord by SaveData.
    ''' </summary>
    Private MyRCData As RCPYMTInfo
    Private MyRCHeader As RCPYMTInfo.RevCashHeaderRecord

    ''' <summary>
    ''' Builds a fresh header and a one-element detail array from the current control values.
    ''' SaveData calls it only after ValidateRC passes, because the CInt and CDbl conversions below
    ''' throw on text that validation would have rejected, and SaveData's Try turns such a throw
    ''' into a False result.
    ''' </summary>
    Public Sub GetData() Implements IDataForm.GetData

        MyRCData = New RCPYMTInfo
        MyRCHeader = New RCPYMTInfo.RevCashHeaderRecord("")
        With MyRCHeader.RevCashHeader

            ' insert values for RevCashRCHeader properties
            .AuditDate = #12/31/1899#
            .AuditId = ""
            .AuditTime = 0
            ' The batch number is the first four characters of the combo text, so a selected item
            ' reading "0012 ..." stores 12; Substring throws if the text is shorter than four
            ' characters, and outside a batch environment the batch is 0.
            If _BatchData.booEnvironmentSet Then
                .Batch = CInt(qcbBatchNumber.Text.Substring(0, 4))
            Else
                .Batch = 0
            End If
            .DateEntered = __GlobalSoftwareDate
            .DatePaid = #12/31/1899#
            .DiNo = TELTANORNetBase.TELTANORClass.UserDiNo
            .Hold = ""
            .InvDate = qdpInvoiceDate.Value
            .PaymentDueDate = qdpPaymentDue.Value
            .InvNo = qtbDescription.Text
            ' Under autonumbering the number is left empty for the save to assign; otherwise it is
            ' trimmed and left-padded to six, so "42" becomes "000042", matching the padding used
            ' in ValidateRC and SaveData.
            If _AutonumberOn Then
                .No = ""
            Else
                .No = qtbTNXNo.Text.Trim.PadLeft(6, "0"c)
            End If

            .RefDist = TELTANORNetBase.TELTANORClass.UserDiNo
            .RefYear = TELTANORNetBase.TELTANORClass.UserYear
            .Rfu = ""
            .Tag = ""
            ' SaveData's follow-up search filters on this same transaction type, so the refreshed
            ' row is found under it.
            .TransType = "B"
            .VeAddrNo = UcVendorDisplay1.VendorAddress
            .Velposted = ""
            .VeNo = UcVendorDisplay1.VendorNumber
            .WrNo = "00000000"
            .YrNo = TELTANORNetBase.TELTANORClass.UserYear
        End With
        MyRCData._RevCashHeaderData = MyRCHeader

        ' Upper bound MyDetailCount - 1 = 0 gives an array of exactly one detail record.
        Dim MyDetailCount As Integer = 1
        MyRCDetails = New RCPYMTInfo.RevCashDetailRecord(MyDetailCount - 1) {}
        MyRCDetails(0) = New RCPYMTInfo.RevCashDetailRecord("")
        With MyRCDetails(0).RevCashDetail
            .Acctclass = qacAccount.ClipText
            ' Currency symbols and thousands separators are stripped before conversion, so
            ' "$1,234.50" becomes "1234.50" and then 1234.5; an empty or otherwise non-numeric
            ' value makes CDbl throw.
            .Amount = CDbl(Replace(Replace(qtbAmount.FormattedValue, "$", ""), ",", ""))
            .CheckNo = "00000000"
            .LineNo = "0001"
            ' The detail carries the header's number, so under autonumbering both are empty.
            .No = MyRCHeader.RevCashHeader.No
            .OverrideTrans = ""
            .Rc1099Flag = ""
            .RefDist = TELTANORNetBase.TELTANORClass.UserDiNo
            .RefYear = TELTANORNetBase.TELTANORClass.UserYear
            .Rfu = ""
            .Tag = ""
            ' The detail's transaction date comes from the payment due date, not the invoice date.
            .TransDate = qdpPaymentDue.Value
            .VeAddrNo = "00"
            .Velposted = ""
            .Vendor = "000000"
            .VendorDesc = "Increase Balance"
        End With
        MyRCData._RevCashDetailData = MyRCDetails

    End Sub

    Public Sub GetData(ByVal parms As Object) Implements IDataForm.GetData
    End Sub

    Public Property HatchColor() As System.Drawing.Color
        Get

            Return Nothing
        End Get
        Set(ByVal Value As System.Drawing.Color)
        End Set
    End Property

    ReadOnly Property ID() As String
        Get
            Return ""
        End Get
    End Property


    ''' <summary>
    ''' Setting this writes only the field; unlike SetDirtyFlag and ClearDirtyFlag it skips their
    ''' guards and does not update the "*" marker on the status strip.
    ''' </summary>
    Public Property IsDirty() As Boolean
        Get
            Return _IsDirty
        End Get
        Set(ByVal value As Boolean)
            _IsDirty = value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the enum's default value and the setter discards its input; the working
    ''' mode lives in _mode, which the Mode checks in the batch and vendor handlers do not read.
    ''' </summary>
    Public Property Mode() As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
        Get

            Return Nothing
        End Get
        Set(ByVal Value As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE)
        End Set
    End Property

    ''' <summary>
    ''' Created by SetUpStatusStrips; most members test it for Nothing before touching the strips.
    ''' </summary>
    Dim _SSManager As TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager
    Private MyRCDetails() As RCPYMTInfo.RevCashDetailRecord

    ''' <summary>
    ''' Runs validation, record assembly, the server add and the results refresh in that order,
    ''' reporting progress through DisplayStatus. Only Add mode issues a save; in any other mode
    ''' Saved stays False and the failure branch reports an empty status. Any exception from these
    ''' steps is written to the console and turned into False.
    ''' </summary>
    Public Function SaveData() As Boolean Implements IDataForm.SaveData
        Dim status As String = ""
        Dim newRowIndex As Integer = -1
        Dim newTnx As String = ""
        Dim Saved As Boolean = False

        Try
            DisplayStatus("Validating data")
            If Not ValidateRC() Then Return False
            DisplayStatus("Data is Valid.  Saving record ...")

            GetData()

            If _mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.Add Then
                If _RCData.AddRCRecord(MyRCData, _MySocketProxy, status, False) Then
                    Saved = True
                    If _AutonumberOn Then
                        ' When the server returns a numeric new number it is reported and kept in
                        ' newTnx; otherwise newTnx stays empty and the results refresh below is
                        ' skipped.
                        If IsNumeric(_RCData.NewRCNo) Then
                            newTnx = _RCData.NewRCNo
                            DisplayStatus("Save Succeeded.  New RC # is " & newTnx)
                            _mainForm.DisplayStatus("Save Succeeded.  New RC # is " & newTnx, "", False, False)
                        Else
                            DisplayStatus("Save Succeeded")
                            _mainForm.DisplayStatus("Save Succeeded.", "", False, False)
                        End If
                    Else
                        ' A manual number is padded to six digits, the same way GetData padded it,
                        ' so the search below matches the stored record.
                        newTnx = qtbTNXNo.Text.PadLeft(6, "0"c)
                        _mainForm.DisplayStatus("Save Succeeded.", "", False, False)
                        DisplayStatus("Save Succeeded")
                    End If
                    ' A successful add resets the dirty marker here, before the refresh, so a
                    ' later refresh failure does not leave the form marked as changed.
                    ClearDirtyFlag()
                End If
            End If

            '   if save succeeded, refresh search results if appropriate
            If Saved Then
                ' The main form's results control holds the grid and search data that the new
                ' record is merged into.
                With _mainForm.ucRevCashPaymentsResults
                    If (Not newTnx = "") Then
                        ' The refresh runs only while the results control sits inside a parent
                        ' named "pSearchResults"; otherwise the grid is left as it is.
                        If (Not .Parent Is Nothing) AndAlso (.Parent.Name = "pSearchResults") Then
                            ' get record for newly added record
                            Dim tempRCData As New RCPYMTInfo
                            ' Lo and Hi are both the new number, so the search narrows to this one
                            ' transaction; the date ranges below run from MinDate to a far upper
                            ' bound and the text filters are blank, so they do not exclude it.
                            tempRCData.SearchParms.TNXLoNumber = newTnx
                            tempRCData.SearchParms.TNXHiNumber = newTnx
                            tempRCData.SearchParms.District = TELTANORNetBase.TELTANORClass.UserDiNo
                            tempRCData.SearchParms.FiscalYear = TELTANORNetBase.TELTANORClass.UserYear

                            tempRCData.SearchParms.TransType = "B"
                            tempRCData.SearchParms.AuditDateHi = #12/31/2079#
                            tempRCData.SearchParms.AuditDateLo = tempRCData.SearchParms.MinDate
                            tempRCData.SearchParms.AuditID = ""
                            tempRCData.SearchParms.BatchHiNumber = ""
                            tempRCData.SearchParms.BatchLoNumber = ""
                            tempRCData.SearchParms.DateEnteredHi = #12/31/2079#
                            tempRCData.SearchParms.DateEnteredLo = tempRCData.SearchParms.MinDate
                            tempRCData.SearchParms.DatePaidHi = #12/31/2079#
                            tempRCData.SearchParms.DatePaidLo = tempRCData.SearchParms.MinDate
                            tempRCData.SearchParms.Description = ""
                            tempRCData.SearchParms.Filler = ""
                            tempRCData.SearchParms.InvDateHi = #12/31/2079#
                            tempRCData.SearchParms.InvDateLo = tempRCData.SearchParms.MinDate
                            tempRCData.SearchParms.UnpaidOnlyFlag = ""
                            tempRCData.SearchParms.VendorHiNumber = ""
                            tempRCData.SearchParms.VendorLoNumber = ""
                            tempRCData.SearchParms.VendorName = ""
                            ' Results land in tempRCData._SearchData; only element 0 is read
                            ' below.
                            tempRCData.Search(_MySocketProxy, tempRCData.GetTypeCmd, "05")

                            If (Not tempRCData._SearchData Is Nothing) Then
                                ' Both lookups return -1 when the number is not present, in the
                                ' grid and in the stored search data respectively.
                                newRowIndex = .GetRowIndex(newTnx)
                                Dim newDataIndex As Integer = .GetSearchDataIndex(newTnx)
                                ' A miss in either lookup appends a new entry to the stored data
                                ' and a new row to the bound dataset table, then the row index is
                                ' looked up again.
                                If (newRowIndex = -1) Or (newDataIndex = -1) Then
                                    ' add a new row to the results
                                    ReDim Preserve _RCData._SearchData(_RCData._SearchData.Length)
                                    _RCData._SearchData(_RCData._SearchData.Length - 1) = New RCPYMTInfo.RevCashSearchResults
                                    _RCData._SearchData(_RCData._SearchData.Length - 1).AuditID = _
                                            tempRCData._SearchData(0).AuditID
                                    _RCData._SearchData(_RCData._SearchData.Length - 1).AuditTime = _
                                            tempRCData._SearchData(0).AuditTime
                                    _RCData._SearchData(_RCData._SearchData.Length - 1).BatchNumber = _
                                            tempRCData._SearchData(0).BatchNumber
                                    _RCData._SearchData(_RCData._SearchData.Length - 1).DateEntered = _
                                            tempRCData._SearchData(0).DateEntered
                                    _RCData._SearchData(_RCData._SearchData.Length - 1).DatePaid = _
                                            tempRCData._SearchData(0).DatePaid
                                    _RCData._SearchData(_RCData._SearchData.Length - 1).Desc = _
                                            tempRCData._SearchData(0).Desc
                                    _RCData._SearchData(_RCData._SearchData.Length - 1).District = _
                                            tempRCData._SearchData(0).District
                                    _RCData._SearchData(_RCData._SearchData.Length - 1).FiscalYear = _
                                            tempRCData._SearchData(0).FiscalYear
                                    _RCData._SearchData(_RCData._SearchData.Length - 1).HoldFlag = _
                                            tempRCData._SearchData(0).HoldFlag
                                    _RCData._SearchData(_RCData._SearchData.Length - 1).InvoiceDate = _
                                            tempRCData._SearchData(0).InvoiceDate
                                    _RCData._SearchData(_RCData._SearchData.Length - 1).PaymentDue = _
                                            tempRCData._SearchData(0).PaymentDue
                                    _RCData._SearchData(_RCData._SearchData.Length - 1).ItemNo = _
                                            tempRCData._SearchData(0).ItemNo
                                    _RCData._SearchData(_RCData._SearchData.Length - 1).TransType = _
                                            tempRCData._SearchData(0).TransType
                                    _RCData._SearchData(_RCData._SearchData.Length - 1).VendorAddr = _
                                            tempRCData._SearchData(0).VendorAddr
                                    _RCData._SearchData(_RCData._SearchData.Length - 1).VendorName = _
                                            tempRCData._SearchData(0).VendorName
                                    _RCData._SearchData(_RCData._SearchData.Length - 1).VendorNumber = _
                                            tempRCData._SearchData(0).VendorNumber
                                    _RCData._SearchData(_RCData._SearchData.Length - 1).WarrantNo = _
                                            tempRCData._SearchData(0).WarrantNo

                                    ' The dataset row is copied from the fresh search's first row,
                                    ' keeping the grid's bound table in step with _SearchData.
                                    _RCData.SearchDataAsDataset().Tables(0).Rows.Add(tempRCData.SearchDataAsDataset.Tables(0).Rows(0).ItemArray)
                                    newRowIndex = .GetRowIndex(newTnx)
                                End If
                                ' An entry that already existed is overwritten field by field with
                                ' the freshly searched values.
                                If (newDataIndex > -1) Then
                                    _RCData._SearchData(newDataIndex).AuditID = tempRCData._SearchData(0).AuditID
                                    _RCData._SearchData(newDataIndex).AuditTime = tempRCData._SearchData(0).AuditTime
                                    _RCData._SearchData(newDataIndex).BatchNumber = tempRCData._SearchData(0).BatchNumber
                                    _RCData._SearchData(newDataIndex).DateEntered = tempRCData._SearchData(0).DateEntered
                                    _RCData._SearchData(newDataIndex).DatePaid = tempRCData._SearchData(0).DatePaid
                                    _RCData._SearchData(newDataIndex).Desc = tempRCData._SearchData(0).Desc
                                    _RCData._SearchData(newDataIndex).District = tempRCData._SearchData(0).District
                                    _RCData._SearchData(newDataIndex).FiscalYear = tempRCData._SearchData(0).FiscalYear
                                    _RCData._SearchData(newDataIndex).HoldFlag = tempRCData._SearchData(0).HoldFlag
                                    _RCData._SearchData(newDataIndex).InvoiceDate = tempRCData._SearchData(0).InvoiceDate
                                    _RCData._SearchData(newDataIndex).PaymentDue = tempRCData._SearchData(0).PaymentDue
                                    _RCData._SearchData(newDataIndex).ItemNo = tempRCData._SearchData(0).ItemNo
                                    _RCData._SearchData(newDataIndex).TransType = tempRCData._SearchData(0).TransType
                                    _RCData._SearchData(newDataIndex).VendorAddr = tempRCData._SearchData(0).VendorAddr
                                    _RCData._SearchData(newDataIndex).VendorName = tempRCData._SearchData(0).VendorName
                                    _RCData._SearchData(newDataIndex).VendorNumber = tempRCData._SearchData(0).VendorNumber
                                    _RCData._SearchData(newDataIndex).WarrantNo = tempRCData._SearchData(0).WarrantNo
                                End If
                                ' Commits pending row changes so the added or edited rows no
                                ' longer count as changes in the dataset.
                                _RCData.SearchDataAsDataset.AcceptChanges()
                                Try
                                    ' newDataIndex still holds the value from before any append,
                                    ' so a record that was already listed is recoloured blue,
                                    ' while a newly appended one is scrolled to with GoToRow
                                    ' instead.
                                    If (newRowIndex > -1) Then
                                        If (newDataIndex > -1) Then
                                            .qgResults.ChangeARowsForeColor(newRowIndex, Color.Blue)
                                        Else
                                            .qgResults.GoToRow(newRowIndex)
                                        End If
                                    End If
                                Catch ex As Exception
                                    Console.WriteLine("frmIncreaseRCBalance.SaveData() SEARCH ERROR: " & ex.Message)
                                End Try
                            Else
                                Console.WriteLine("frmIncreaseRCBalance.SaveData: Newly added record not found in search for Tnx# " & newTnx.ToString)
                            End If
                        End If
                    End If
                End With
            Else
                ' When the server status contains "desc:" (matched case-sensitively), only the
                ' text after it is shown: for "code=9 desc:Bad batch", InStr gives 8, Mid starts
                ' at 13 and "Bad batch" is displayed; line breaks become spaces.
                If InStr(status, "desc:", CompareMethod.Binary) > 0 Then
                    DisplayStatus("Save Failed: " & Replace(Mid(status, InStr(status, "desc:", CompareMethod.Binary) + 5), vbCrLf, " "))
                Else
                    DisplayStatus("Save Failed: " & Replace(status, vbCrLf, " "))
                End If
                Return False
            End If
        Catch ex As Exception
            ' An exception from the results refresh also lands here, so False can follow an add
            ' that did reach the server.
            Console.WriteLine("frmIncreaseRCBalance.SaveData() SAVE ERROR: " & ex.Message)
            Return False
        End Try
        Return True

    End Function

    Public Function SaveData(ByVal data As Object) As Boolean Implements IDataForm.SaveData
        Return False
    End Function

    ''' <summary>
    ''' The guards apply in order: nothing is marked before Load finishes, in UnDefined mode, while
    ''' closing, or after a close message has arrived; only then are the flag and the "*" marker
    ''' set.
    ''' </summary>
    Public Sub SetDirtyFlag() Implements IDataForm.SetDirtyFlag

        If Not _loadFormDone Then Return
        If _mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.UnDefined Then Return
        If _FormClosing Then Return
        If _SkipValidation Then Return

        _IsDirty = True
        If _SSManager Is Nothing Then Return
        If Not _SSManager.UpperStatusStrip.Items.ContainsKey("tsiDirty") Then Return
        _SSManager.UpperStatusStrip.Items.Item("tsiDirty").Text = "*"
    End Sub

    Public Sub SetFormMode() Implements IDataForm.SetFormMode

    End Sub

    Public Sub SetFormMode(ByVal mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.SetFormMode

    End Sub

    Public Sub ShowForm(ByVal caller As Object) Implements IDataForm.ShowForm

    End Sub

    Public Sub ShowForm(ByVal caller As Object, ByVal mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.ShowForm

    End Sub

    Public Function ValidateData() As Boolean Implements IDataForm.ValidateData

        Return False
    End Function

    Public Function ValidateData(ByVal data As Object) As Boolean Implements IDataForm.ValidateData

        Return False
    End Function
#End Region

#Region " Interfaces for ucVendorDisplay "
    ''' <summary>
    ''' The getter reads the record held by the vendor control; the setter passes only the vendor
    ''' number to the control, and a missing record or number clears the number instead.
    ''' </summary>
    Friend Property CurrVendorRecord() As VendorRecord
        Get
            Return UcVendorDisplay1.CurrVendorRecord
        End Get

        Set(ByVal Value As VendorRecord)
            If Value Is Nothing OrElse Value.Value.No Is Nothing Then
                UcVendorDisplay1.VendorNumber = ""
                Return
            End If
            UcVendorDisplay1.VendorNumber = Value.Value.No
        End Set
    End Property

    Dim _currVendorAddtlAddresses As SortedDictionary(Of String, VendorAddtlAddressRecord)
    Friend Property CurrVendorAddtlAddresses() As SortedDictionary(Of String, VendorAddtlAddressRecord)
        Get
            Return _currVendorAddtlAddresses
        End Get
        Set(ByVal Value As SortedDictionary(Of String, VendorAddtlAddressRecord))
            _currVendorAddtlAddresses = Value
        End Set
    End Property

    ''' <summary>
    ''' Declared for vendor hold message information; no member here assigns it.
    ''' </summary>
    Private _currVendorHoldMessageInfo As GlobalServerCalls.VendorHoldMessageInfo
#End Region

#Region " Form events "

    ''' <summary>
    ''' Mirrors the WindowMenu_Add call at the end of Load, made here with an empty title and True,
    ''' and detaches the key-up handlers that Load attached; a failure during detach is ignored.
    ''' </summary>
    Private Sub frmIncreaseRCBalance_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        WindowMenu_Add(Me, "", True)
        Try
            RemoveHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A dirty form asks for confirmation; declining cancels the close and resets _SkipValidation,
    ''' which WndProc set when the close message arrived, so edits mark the form dirty again.
    ''' </summary>
    Private Sub frmIncreaseRCBalance_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If _IsDirty Then
            If Not ConfirmClose("Increase RC Balance") Then
                _SkipValidation = False
                e.Cancel = True
                Return
            End If

        End If
        ' From here on SetDirtyFlag and the transaction number check stop acting, since focus
        ' changes during teardown can raise their events.
        _FormClosing = True

        ' Location and size are saved only in the Normal window state, so minimized or maximized
        ' bounds are never stored.
        If Me.WindowState <> FormWindowState.Normal Then
            Return
        End If

        Try
            SaveFormLocSize(Me, _RCData.frmIncreaseRCBalanceLocSize)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' The order matters: autonumbering is known before the number field is set, GetBatchInfo
    ''' caches the batch environment that LoadOpenBatches passes to the dropdown, and _loadFormDone
    ''' is set only at the end so that values assigned during setup do not mark the form dirty.
    ''' </summary>
    Private Sub frmIncreaseRCBalance_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        _FormClosing = False

        ' Under autonumbering the number field shows "*AUTO*" and is locked; ResetValues restores
        ' the same text.
        _AutonumberOn = IsAutonumberOn(TELTANORNetBase.TELTANORClass.UserDiNo, TELTANORNetBase.TELTANORClass.UserYear, "RC", "RCPYMT")
        If _AutonumberOn Then
            qtbTNXNo.Text = "*AUTO*"
            qtbTNXNo.Enabled = False
            qtbTNXNo.Editable = False
        Else
            qtbTNXNo.Text = ""
            qtbTNXNo.Enabled = True
            qtbTNXNo.Editable = True
        End If


        SetupForm()

        SetUpStatusStrips()
        SetupIcons()
        GetBatchInfo()
        LoadOpenBatches()
        ' This runs after LoadOpenBatches, so in a batch environment it makes the refresh button
        ' visible and enabled regardless of how many batches LoadOpenBatches found.
        If _BatchData.booEnvironmentSet Then
            lblBatchEnvironment.Visible = False
            qcbBatchNumber.Visible = True
            qcbBatchRefresh.Visible = True

            qcbBatchRefresh.Enabled = True
        Else
            ' show the lbl, hide controls
            lblBatchEnvironment.Visible = True
            qcbBatchNumber.Visible = False
            qcbBatchRefresh.Visible = False
        End If

        ' The invoice date defaults to today only when today lies in the user's fiscal year,
        ' otherwise to the global software date; the force-date option below overrides both and
        ' locks the field.
        If IsDateInFiscalYear(TELTANORNetBase.TELTANORClass.UserYear, Today) Then
            qdpInvoiceDate.Value = Today
        Else
            qdpInvoiceDate.Value = __GlobalSoftwareDate
        End If
        If _BCUPDTUserSec.ProgramOptionForceDate Then
            qdpInvoiceDate.Enabled = False
            qdpInvoiceDate.Value = __GlobalSoftwareDate
        End If

        ' The payment due date starts empty and becomes editable only through
        ' qcbBatchNumber_SelectedIndexChanged.
        qdpPaymentDue.ClearDate()

        UcVendorDisplay1.Editable = True
        qtbDescription.Enabled = True
        qtbDescription.Editable = True
        ' The two save buttons and two save menu items are enabled only when the application is
        ' writable.
        tsbSaveandReturn.Enabled = SystemSecurityManager.IsApplicationWritable()
        tsbSaveandStay.Enabled = SystemSecurityManager.IsApplicationWritable()
        mnuOptions_SaveAndReturn.Enabled = SystemSecurityManager.IsApplicationWritable()
        mnuOptions_SaveAndStay.Enabled = SystemSecurityManager.IsApplicationWritable()

        qacAccount.AllowLookUp = True
        qacAccount.Visible = True
        ' Configures the account control and may shift the amount field to make room for it.
        Me.SetAccountQ(0)

        ReloadAccountClassCombo(qacAccount)
        Me.Text = _FormCaption

        Try
            AddHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception
        End Try

        _loadFormDone = True

        WindowMenu_Add(Me, "Increase Revolving Cash Balance", False)
    End Sub

    ''' <summary>
    ''' One Try wraps every step, so a failure loading any icon silently skips all the steps after
    ''' it.
    ''' </summary>
    Private Sub SetupIcons()
        Try
            Me.Icon = __AppIcon
            SetupMenuAndButtonAuto(mnuOptions_SaveAndReturn, tsbSaveandReturn, "icoRETURN24", Nothing, Nothing)
            SetupMenuAndButtonAuto(mnuOptions_SaveAndStay, tsbSaveandStay, "icoFLOPPY24", Nothing, Nothing)
            SetupMenuAndButtonAuto(mnuOptions_PrintScreen, tsbPrintScreen, "icoPRINTSCREEN24", Nothing, Nothing)
            mnuFile_Exit.Image = TELTANORGlobal.GetTELTANORIcon("icoKILLAPP24").ToBitmap
            qcbBatchRefresh.Image = TELTANORGlobal.GetTELTANORIcon("icoREFRESH16").ToBitmap

            tsbStopVendorLookup.ToolTipText = "Stop Vendor Lookup"
            tsbStopVendorLookup.Image = TELTANORGlobal.GetTELTANORIcon("icoALARM24").ToBitmap

            tsbStopAccountLookup.ToolTipText = "Stop Account Lookup"
            tsbStopAccountLookup.Image = TELTANORGlobal.GetTELTANORIcon("icoALARM24").ToBitmap

            ' Each user-security menu item shows one of two icons depending on its permission
            ' flag; for example, with allowDeleteRC False its item shows the "icoKILLUSER16"
            ' image.
            With mnuUS_AccessFlag
                If _RCPYMTUserSec.access_flagRC Then
                    .Image = TELTANORGlobal.GetTELTANORIcon("icoQSSSSS16").ToBitmap
                Else
                    .Image = TELTANORGlobal.GetTELTANORIcon("icoKILLUSER16").ToBitmap
                End If
                .ImageAlign = ContentAlignment.MiddleLeft
                .TextImageRelation = TextImageRelation.ImageBeforeText
            End With
            With mnuUS_AllowDeleteRC
                If _RCPYMTUserSec.allowDeleteRC Then
                    .Image = TELTANORGlobal.GetTELTANORIcon("icoQSSSSS16").ToBitmap
                Else
                    .Image = TELTANORGlobal.GetTELTANORIcon("icoKILLUSER16").ToBitmap
                End If
                .ImageAlign = ContentAlignment.MiddleLeft
                .TextImageRelation = TextImageRelation.ImageBeforeText
            End With

            With mnuUS_AllowIncreaseRCBalance
                If _RCPYMTUserSec.allowIncreaseRCBalance Then
                    .Image = TELTANORGlobal.GetTELTANORIcon("icoQSSSSS16").ToBitmap
                Else
                    .Image = TELTANORGlobal.GetTELTANORIcon("icoKILLUSER16").ToBitmap
                End If
                .ImageAlign = ContentAlignment.MiddleLeft
                .TextImageRelation = TextImageRelation.ImageBeforeText
            End With
            With mnuUS_AllowChangeUnpaidRC
                If _RCPYMTUserSec.allowChangeUnpaidRC Then
                    .Image = TELTANORGlobal.GetTELTANORIcon("icoQSSSSS16").ToBitmap
                Else
                    .Image = TELTANORGlobal.GetTELTANORIcon("icoKILLUSER16").ToBitmap
                End If
                .ImageAlign = ContentAlignment.MiddleLeft
                .TextImageRelation = TextImageRelation.ImageBeforeText
            End With

            With mnuUS_AllowAddRC
                If _RCPYMTUserSec.allowAddRC Then
                    .Image = TELTANORGlobal.GetTELTANORIcon("icoQSSSSS16").ToBitmap
                Else
                    .Image = TELTANORGlobal.GetTELTANORIcon("icoKILLUSER16").ToBitmap
                End If
                .ImageAlign = ContentAlignment.MiddleLeft
                .TextImageRelation = TextImageRelation.ImageBeforeText
            End With

            cmsMessagePanel_Clear.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE16").ToBitmap
            cmsMessagePanel_Copy.Image = TELTANORGlobal.GetTELTANORIcon("icoCOPY116").ToBitmap

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Unchecks each of the five user-security menu items.
    ''' </summary>
    Private Sub SetupMenus()
        mnuUS_AccessFlag.CheckState = CheckState.Unchecked
        mnuUS_AllowAddRC.CheckState = CheckState.Unchecked
        mnuUS_AllowDeleteRC.CheckState = CheckState.Unchecked
        mnuUS_AllowIncreaseRCBalance.CheckState = CheckState.Unchecked
        mnuUS_AllowChangeUnpaidRC.CheckState = CheckState.Unchecked
    End Sub

#End Region

#Region " Status Strip manipulation and events "

    ''' <summary>
    ''' Creates the strip manager, shows Add as the mode, appends the 20-pixel "tsiDirty" label that
    ''' SetDirtyFlag and ClearDirtyFlag write "*" or "" into, and attaches the message panel's click
    ''' handlers.
    ''' </summary>
    Private Sub SetUpStatusStrips()
        _SSManager = New TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True, True, True, True, True, True, True, True, True, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORStatusStripMode.BasicSetup, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.Add)
        _SSManager.DataAccessModePanel.Visible = True
        _SSManager.DataAccessModePanel.TextAlign = System.Drawing.ContentAlignment.TopLeft

        ' _SSManager is already assigned here, so DisplayMode only updates the panel text.
        DisplayMode(TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.Add, "")

        Dim mytsl As ToolStripLabel = CType(_SSManager.UpperStatusStrip.Items.Add(""), ToolStripLabel)
        mytsl.Anchor = AnchorStyles.Right
        mytsl.AutoSize = False
        mytsl.AutoToolTip = False
        mytsl.DisplayStyle = ToolStripItemDisplayStyle.Text
        mytsl.DoubleClickEnabled = False
        mytsl.Name = ("tsiDirty")
        mytsl.ToolTipText = ("Shows whether a change has been made on the form")
        mytsl.Visible = True
        mytsl.Width = 20

        AddMessagePanelHandlers()

    End Sub

    ''' <summary>
    ''' Handlers are attached once per SetUpStatusStrips call; a failure is swallowed and leaves the
    ''' panel without them.
    ''' </summary>
    Private Sub AddMessagePanelHandlers()
        Try
            AddHandler _SSManager.MessagePanel.Click, AddressOf MessagePanel_Click
            AddHandler _SSManager.MessagePanel.MouseUp, AddressOf MessagePanel_MouseUp
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Each ".  " becomes a line break, so "Batch must be selected.  Invoice Date must be in fiscal
    ''' year.  " from ValidateRC appears one sentence per line; an empty message shows nothing.
    ''' </summary>
    Private Sub MessagePanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim Msg As String = _SSManager.getStatusMessage()

            If Msg = "" Then Return
            MessageBox.Show(Replace(Msg, ".  ", vbCrLf), "Status Message (Press Ctrl+C to Copy)", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Mouse coordinates are relative to the panel, so the panel's bounds are added to position the
    ''' menu against the owning strip; only the right button opens it.
    ''' </summary>
    Private Sub MessagePanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If Not e.Button = MouseButtons.Right Then Return
            ' show a menu here that gives us
            '   an option to clear, and an option to copy
            ContextMenuStrip_MessagePanel.Show(_SSManager.MessagePanel.Owner, New Point(e.X + _SSManager.MessagePanel.Bounds.X, e.Y + _SSManager.MessagePanel.Bounds.Y))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clear and Copy are enabled only when a manager exists and it holds a non-empty message.
    ''' </summary>
    Private Sub ContextMenuStrip_MessagePanel_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip_MessagePanel.Opening
        Try
            If _SSManager Is Nothing Then
                cmsMessagePanel_Clear.Enabled = False
                cmsMessagePanel_Copy.Enabled = False
                Return
            End If
            If _SSManager.getStatusMessage() = "" Then
                cmsMessagePanel_Clear.Enabled = False
                cmsMessagePanel_Copy.Enabled = False
                Return
            End If
            cmsMessagePanel_Clear.Enabled = True
            cmsMessagePanel_Copy.Enabled = True
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmsMessagePanel_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsMessagePanel_Clear.Click
        Try
            If _SSManager Is Nothing Then Return
            _SSManager.clearStatusMessage()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' An empty message leaves the clipboard untouched; otherwise it is cleared and replaced with
    ''' the message text.
    ''' </summary>
    Private Sub cmsMessagePanel_Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsMessagePanel_Copy.Click
        Try
            If _SSManager Is Nothing Then Return
            Dim msg As String = _SSManager.getStatusMessage()
            If msg = "" Then Return
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(msg)
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region " Form manipulation "

    ''' <summary>
    ''' Restores the saved location and size that FormClosing stores.
    ''' </summary>
    Private Sub SetupForm()
        SetupFormLocSize(Me, _RCData.frmIncreaseRCBalanceLocSize, True)

    End Sub

    ''' <summary>
    ''' Fetched once by GetBatchInfo and reused; it stays Nothing if the fetch fails, and the next
    ''' GetBatchInfo call tries again.
    ''' </summary>
    Private _currBatchEnvironment As GlobalServerCalls.BatchEnvironment
    Private _currBatch As GlobalServerCalls.BatchRecord = Nothing

    ''' <summary>
    ''' Loads the batch environment on first use and returns a status suffix such as ".  [Batch: ;
    ''' Status: UNKNOWN]" for an empty batch number with no record found, or "" when there is no
    ''' environment or its type is None. Load ignores the returned text and relies on the cached
    ''' _currBatchEnvironment.
    ''' </summary>
    Private Function GetBatchInfo(Optional ByVal batchNumber As String = "") As String
        Dim stmBInfo As New System.Text.StringBuilder

        ' get a record of the current batch
        modGlobal.GetBatchInfo(batchNumber)
        If _currBatchEnvironment Is Nothing Then
            Try
                ' Only the first environment returned is used; an empty result makes the indexer
                ' throw, which the Catch turns into Nothing.
                _currBatchEnvironment = GlobalServerCalls.GetBatchEnvironments(_MySocketProxy,
                                    New GlobalServerCalls.GetBatchEnvironmentParms(TELTANORNetBase.TELTANORClass.UserDiNo,
                                                    TELTANORNetBase.TELTANORClass.UserYear,
                                                    False))(0)
            Catch ex As Exception
                _currBatchEnvironment = Nothing
            End Try
        End If

        With stmBInfo
            If Not _currBatchEnvironment Is Nothing Then
                If Not _currBatchEnvironment.BatchType = GlobalServerCalls.BatchEnvironment.BatchEnvironmentType.None Then
                    .Append(".  [Batch: ")
                    .Append(batchNumber)
                    .Append("; Status: ")
                    Dim batchStatus As GlobalServerCalls.BatchRecord.BatchStatus = GlobalServerCalls.BatchRecord.BatchStatus.UNKNOWN
                    Try
                        ' The batch record is looked up by the batch stored in _RCData's header
                        ' data, not by the batchNumber argument.
                        _currBatch = GlobalServerCalls.GetBatchRecord(_MySocketProxy,
                                        New GlobalServerCalls.GetBatchRecordParms(TELTANORNetBase.TELTANORClass.UserDiNo,
                                                        TELTANORNetBase.TELTANORClass.UserYear,
                                            _RCData._RevCashRCHeaderData.RevCashRCHeader.Batch.ToString))
                        If Not _currBatch Is Nothing Then
                            batchStatus = _currBatch.Status
                        End If
                    Catch ex As Exception
                        Console.WriteLine(ex.Message)
                    End Try
                    .Append(batchStatus.ToString)
                    .Append("]")

                End If
            End If
        End With

        Return stmBInfo.ToString()

    End Function

    ''' <summary>
    ''' With one batch or none, the combo is locked and the refresh button hidden; only two or more
    ''' batches make it a choice. The result is always True.
    ''' </summary>
    Private Function LoadOpenBatches() As Boolean
        ' load list of open batches
        PopulateBatchesDropDown(qcbBatchNumber, _currBatchEnvironment, TELTANORNetBase.TELTANORClass.UserYear, True, "")
        SetDroppedWidth(qcbBatchNumber, True)
        Me.UcBatchInfoLabel1.SetBatchCombo(qcbBatchNumber, "RCIncrease", True)
        Dim multipleBatchesFound As Boolean = qcbBatchNumber.Items.Count > 1
        qcbBatchNumber.Editable = multipleBatchesFound
        qcbBatchNumber.Enabled = multipleBatchesFound
        qcbBatchRefresh.Visible = multipleBatchesFound
        ' Lets pending UI messages run so the rebuilt combo is painted before Load continues.
        Application.DoEvents()

        Return True


    End Function
    ''' <summary>
    ''' Refetches the open batches before rebuilding the dropdown from them.
    ''' </summary>
    Private Sub qcbBatchRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qcbBatchRefresh.Click
        GetAllOpenBatches()
        LoadOpenBatches()
    End Sub

    ''' <summary>
    ''' Collects messages for the number, dates, batch and vendor into errorMsg; only when all of
    ''' those pass are the account checks run, and those stop at the first failure. Typed input may
    ''' be normalised along the way, such as a padded number or a reassigned vendor number.
    ''' </summary>
    Private Function ValidateRC() As Boolean
        Dim errorMsg As String = ""
        ' This flag means the transaction number is acceptable. It is
        ' True under autonumbering, and otherwise True only when the server reports that the
        ' number is not already used.
        Dim validTnxNo As Boolean = _AutonumberOn

        If Not validTnxNo Then
            ' "AB" fails the numeric test and adds a message; "42" passes, is padded to "000042"
            ' and written back to the field before the existence check.
            Dim tempStr As String = qtbTNXNo.Text
            If Not IsNumeric(tempStr) Then
                errorMsg &= "Transaction number is required when Autonumbering is off.  "
            Else
                If tempStr.Length < 6 Then
                    tempStr = tempStr.PadLeft(6, "0"c)
                    qtbTNXNo.Text = tempStr
                End If
            End If
            If errorMsg = "" Then
                validTnxNo = Not RCExists(tempStr)
            End If
        End If

        ' An unset or earlier-than-cutoff invoice date is reported here, separately from the
        ' fiscal-year test below.
        If qdpInvoiceDate.Value < #1/1/1900# Then
            errorMsg &= "Invoice Date must be a valid date.  "
        End If

        If _BatchData.booEnvironmentSet Then
            ' No selection (-1) counts as no batch; the first open batch is entry 0.
            If qcbBatchNumber.SelectedIndex < 0 Then
                errorMsg &= "Batch must be selected.  "
            End If
        End If

        If Not IsDateInFiscalYear(TELTANORNetBase.TELTANORClass.UserYear, qdpInvoiceDate.Value) Then
            errorMsg &= "Invoice Date must be in fiscal year.  "
        End If

        ' see if vendor number is correct data entry, and then make sure
        '   current vendor record matches vendor number
        If CurrVendorRecord Is Nothing Then
            ' Assigning the vendor number back to itself runs the control's setter again, either
            ' when no record is held and the typed number is numeric, or when the held record's
            ' number differs from the typed one.
            If IsNumeric(UcVendorDisplay1.VendorNumber) Then
                UcVendorDisplay1.VendorNumber = UcVendorDisplay1.VendorNumber
            End If
        ElseIf Not UcVendorDisplay1.VendorNumber = CurrVendorRecord.Value.No Then
            UcVendorDisplay1.VendorNumber = UcVendorDisplay1.VendorNumber
        End If

        ' The control's own invalid reason is appended, and focus moves to the vendor number
        ' field.
        If Not UcVendorDisplay1.IsVendorValid Then
            errorMsg &= UcVendorDisplay1.InValidReason
            UcVendorDisplay1.FocusVendorNumber()
        End If

        ' A taken transaction number fails validation here even when errorMsg is empty.
        If Not errorMsg = "" Or Not validTnxNo Then
            DisplayStatus(errorMsg)
            Return False
        Else
            ' A blank account, or one made only of zeros such as "000000" (empty once the zeros
            ' are removed), counts as no account.
            If BlankStringValue(qacAccount.ClipText) OrElse BlankStringValue(Replace(qacAccount.ClipText, "0", "")) Then
                errorMsg = "An account must be selected"
                DisplayStatus(errorMsg)
                qacAccount.Focus()
                Return False
            End If
            ' ValidAccount fills errorMsg through its ByRef argument when the account is rejected.
            If Not ValidAccount(qacAccount.ClipText, errorMsg) Then
                DisplayStatus(errorMsg)
                qacAccount.Focus()
                Return False
            End If

            Return True
        End If

    End Function

    ''' <summary>
    ''' ClearDirtyFlag runs last, so any dirty marking caused by the resets above is undone.
    ''' </summary>
    Private Sub ResetValues()
        DisplayStatus("")
        qtbDescription.Text = ""
        qtbDiscount.Text = ""
        If _AutonumberOn Then
            qtbTNXNo.Text = "*AUTO*"
        Else
            qtbTNXNo.Text = ""
        End If

        UcVendorDisplay1.VendorNumber = ""

        Me.ClearDirtyFlag()
    End Sub

    ''' <summary>
    ''' Only reports problems and never cancels the focus change; blank input is allowed here
    ''' because ValidateRC rejects it at save time. "7" is padded to "000007", while text longer
    ''' than six characters is left as typed.
    ''' </summary>
    Private Sub qtbTNXNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qtbTNXNo.Validating
        DisplayStatus("")
        ' Skipped under autonumbering and while closing, so no server check runs as the form tears
        ' down.
        If _AutonumberOn Or _FormClosing Then Return

        Dim tmpText As String = qtbTNXNo.Text
        If BlankStringValue(tmpText.Trim) Then Return

        If Not IsNumeric(tmpText) Then
            DisplayStatus("RC number must be numeric")
            Return
        End If

        If tmpText.Length <> 6 Then
            tmpText = tmpText.PadLeft(6, "0"c)
            qtbTNXNo.Text = tmpText
        End If

        If RCExists(tmpText) Then
            DisplayStatus("RC number " & tmpText & " already exists.")
        End If

    End Sub

    ''' <summary>
    ''' Non-numeric input returns False without calling the server; otherwise the result inverts
    ''' CheckTNXDoesNotExist, and any message it returns is shown in a box.
    ''' </summary>
    Private Function RCExists(ByVal RcNo As String) As Boolean
        If Not IsNumeric(RcNo) Then Return False

        Dim msg As String = ""
        Dim ret As Boolean = Not CheckTNXDoesNotExist(_MySocketProxy, "RC", RcNo, msg, "", "")
        If Not msg = "" Then
            MsgBox(msg, MsgBoxStyle.Information, "RCExists")
        End If
        Return ret
    End Function

#Region " Account stuff "

    ''' <summary>
    ''' Validates the account against the "RC" transaction type and, on success, loads it into the
    ''' account combo; on failure InfoOut carries the reason back to ValidateRC.
    ''' </summary>
    Private Function ValidAccount(ByVal UnformattedAcctClass As String, ByRef InfoOut As String) As Boolean

        If Not ValidateAccountClass(
            TELTANORNetBase.TELTANORClass.UserDiNo,
            TELTANORNetBase.TELTANORClass.UserYear,
            "RC",
            UnformattedAcctClass,
            InfoOut,
            False,
            0.0,
            "-1",
            Nothing,
            "frmIncreaseRCBalance.ValidAccount[]") Then
            Return False
        End If

        PopulateAccountClassCombo(qacAccount, UnformattedAcctClass, False)

        Return True

    End Function

#End Region

#End Region

#Region " ToolBar event handlers "
    ''' <summary>
    ''' Blocks repeated save triggers: cleared when a save starts, restored when it fails, and
    ''' otherwise restored only by a mouse-up on a save button or menu item or by a key-up on the
    ''' form.
    ''' </summary>
    Private _SaveEnabled As Boolean = True
    ''' <summary>
    ''' Both toolbar buttons go through their menu items, so all save logic lives in the menu
    ''' handlers.
    ''' </summary>
    Private Sub tsbSaveandStay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSaveandStay.Click
        mnuOptions_SaveAndStay.PerformClick()
    End Sub
    Private Sub tsbSaveandReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSaveandReturn.Click
        mnuOptions_SaveAndReturn.PerformClick()
    End Sub

    Private Sub mnuOptions_SaveAndStay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions_SaveAndStay.Click
        If Not _SaveEnabled Then Return
        _SaveEnabled = False
        ' On success _SaveEnabled stays False until the next mouse-up or key-up, so a repeated
        ' click in the same gesture does not save twice.
        If Me.SaveData Then IsDirty = False Else _SaveEnabled = True
    End Sub

    Private Sub mnuOptions_SaveAndReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions_SaveAndReturn.Click
        If Not _SaveEnabled Then Return
        _SaveEnabled = False
        ' In a single-line If, both statements joined by ":" belong to the Then part; IsDirty is
        ' cleared before Close so FormClosing does not ask for confirmation.
        If Me.SaveData Then IsDirty = False : Me.Close() Else _SaveEnabled = True
    End Sub

#End Region
    Private Sub Save_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles tsbSaveandReturn.MouseUp, mnuOptions_SaveAndReturn.MouseUp, tsbSaveandStay.MouseUp, mnuOptions_SaveAndStay.MouseUp
        _SaveEnabled = True
    End Sub

    Private Sub Form_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        _SaveEnabled = True
    End Sub


#Region " Account lookup stuff "

    ''' <summary>
    ''' A visible stop button means a lookup is already running, so a second request returns at
    ''' once. Otherwise this configures the lookup wrapper for the session, starts it, opens it with
    ''' the current account or none, and leaves BackgroundWorker2 to poll for the chosen account.
    ''' </summary>
    Private Sub qacAccount_RequestLookUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles qacAccount.RequestLookUp
        If tsbStopAccountLookup.Visible Then Return
        System.Console.WriteLine("DoAccountLookupForGrid")

        Cursor = Cursors.WaitCursor
        _SSManager.MessagePanel.Visible = True
        _IsAcctLookupDone = False
        DisplayStatus("Loading account lookup ...")
        tsbStopAccountLookup.Visible = True

        TELTANORNetBase.GLLookupWrapper.DontReturnAcct = False
        TELTANORNetBase.GLLookupWrapper.SessionID = TELTANORNetBase.TELTANORClass.SessionID
        ' Both values are two-digit, zero-padded numbers, so district 5 and year 7 give "05" and
        ' "07" and a data name of "AccountEntryList0507".
        TELTANORNetBase.GLLookupWrapper.UserDI = String.Format("{0:00}", CInt(objDistrict.No))
        TELTANORNetBase.GLLookupWrapper.UserYR = String.Format("{0:00}", CInt(TELTANORNetBase.TELTANORClass.UserYear))
        TELTANORNetBase.GLLookupWrapper.UserSite = TELTANORNetBase.TELTANORClass.UserSite
        TELTANORNetBase.GLLookupWrapper.DATAName = "AccountEntryList" & String.Format("{0:00}", CInt(objDistrict.No)) & String.Format("{0:00}", CInt(TELTANORNetBase.TELTANORClass.UserYear))
        Dim iRes As Integer
        Try
            DisplayStatus("Please wait while Account Lookup loads ...")
            iRes = TELTANORNetBase.GLLookupWrapper.InitLookup()

        Catch ex As Exception
            ' An exception from InitLookup takes the same path as the result the next check
            ' reports as cancelled.
            iRes = 12321

        End Try

        If iRes = 12321 Then
            _IsAcctLookupDone = True
            DisplayStatus("Account Lookup cancelled")
            tsbStopAccountLookup.Visible = False
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Exit Sub
        Else
            ' Any other non-zero result is reported as the lookup already being open, and the stop
            ' button and cursor are reset.
            If iRes <> 0 Then
                _IsAcctLookupDone = True
                MsgBox("QSSGLAccountLookup is currently in use - Please close current QSSGLAccountLookup screen")
                DisplayStatus("QSSGLAccountLookup is currently in use - Please close current QSSGLAccountLookup screen")
                tsbStopAccountLookup.Visible = False
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                Exit Sub
            End If
        End If
        ' Lets queued clicks run, such as the stop button setting _IsAcctLookupDone, before the
        ' flag is checked.
        System.Windows.Forms.Application.DoEvents()

        ' If the account lookup was canceled while the OCX was loading, we have an IsAcctLookupDone flag to help us work with this (need to exit out of the procedure)

        If _IsAcctLookupDone = True Then
            ' This path leaves the stop button's visibility and the wait cursor as they are.
            DisplayStatus("Account Lookup cancelled")
            Exit Sub

        End If

        ' A blank or all-zero account opens the lookup with no preselection; otherwise the
        ' formatted account is passed in.
        If BlankStringValue(qacAccount.ClipText) Then
            TELTANORNetBase.GLLookupWrapper.ShowLookUp(Nothing)
        ElseIf BlankStringValue(Replace(qacAccount.ClipText, "0", "")) Then
            TELTANORNetBase.GLLookupWrapper.ShowLookUp(Nothing)
        Else
            TELTANORNetBase.GLLookupWrapper.ShowLookUp(qacAccount.FormattedText)
        End If
        ' A worker that is still running keeps polling for this lookup instead of a second one
        ' being started.
        If Not BackgroundWorker2.IsBusy Then
            BackgroundWorker2.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Sets up the account control for the district, then moves the amount field and its label when
    ''' the account control would overlap them: with Left 100 and Width 300, 100 + 300 + 20 = 420
    ''' exceeds 351, so the amount moves to Left 420.
    ''' </summary>
    Private Sub SetAccountQ(ByVal row As Integer)
        Dim lenAcctClass As Integer = objDistrict.AcctclassLen
        Dim emptyString As New String(" "c, lenAcctClass)

        SetUpAccountClass(qacAccount, objDistrict, True)

        If Not qacAccount.CurrGLDSYSDistrict.AcctPreset Is Nothing Then
            Dim currDistrict As GlobalServerCalls.DistrictRecord = qacAccount.CurrGLDSYSDistrict
        End If

        If qacAccount.Left + qacAccount.Width + 20 > _
                351 Then
            qtbAmount.Left = qacAccount.Left + qacAccount.Width + 20
            qlAmount.Left = qtbAmount.Left
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and polls the wrapper every 100 ms until it returns a non-blank
    ''' account, the stop button sets _IsAcctLookupDone, or the call throws. Status updates go
    ''' through BeginInvoke because controls belong to the UI thread.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork

        Dim retAcct As String = ""
        ' Not applies to each comparison separately, and And evaluates both sides; the loop
        ' continues while no account has come back and no stop has been requested.
        While Not retAcct.Trim.Length > 0 And Not _IsAcctLookupDone
            Try
                retAcct = TELTANORNetBase.GLLookupWrapper.AccountReturned()
            Catch ex As Exception
                Exit While
            End Try

            Threading.Thread.Sleep(100)
            System.Windows.Forms.Application.DoEvents()
        End While
        ' Reset here so the next lookup does not start already marked as done.
        _IsAcctLookupDone = False
        If Not retAcct.Trim.Length > 0 Then
            Me.BeginInvoke(New Action(Of String)(AddressOf DisplayStatus), "Account Lookup cancelled")
            Exit Sub
        End If

        Me.BeginInvoke(New Action(Of String)(AddressOf DisplayStatus), "")
        ' Hands the account to UpdateAccountClass, which marshals the control update onto the UI
        ' thread.
        UpdateAccountClass(retAcct)
    End Sub

    Private Delegate Sub UpdateAcctClassClipText(ByVal clipText As String)
    ''' <summary>
    ''' Raised on the UI thread for every outcome, returned account or cancellation, so the stop
    ''' button and cursor are always restored here.
    ''' </summary>
    Private Sub BackgroundWorker2_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        tsbStopAccountLookup.Visible = False
        Cursor = Cursors.Default
    End Sub

    Private Sub UpdateAccountClass(ByVal clipText As String)
        Me.BeginInvoke(New UpdateAcctClassClipText(AddressOf UpdateClipText), clipText)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs on the UI thread; the combo is repopulated for the returned account after its text is
    ''' set.
    ''' </summary>
    Private Sub UpdateClipText(ByVal clipText As String)
        tsbStopAccountLookup.Visible = False
        qacAccount.ClipText = clipText
        PopulateAccountClassCombo(qacAccount, clipText, False)
    End Sub

#End Region

#Region " Form menu events "

    Private Sub mnuFile_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile_Exit.Click
        Me.Close()

    End Sub

    Private Sub mnuOptions_PrintScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions_PrintScreen.Click
        PrintForm(Me)

    End Sub
    ''' <summary>
    ''' Sets the flag that both the polling loop and RequestLookUp check, then closes the lookup.
    ''' </summary>
    Private Sub tsbStopAccountLookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbStopAccountLookup.Click
        _IsAcctLookupDone = True
        tsbStopAccountLookup.Visible = False
        TELTANORNetBase.GLLookupWrapper.CloseLookup()

    End Sub

    ''' <summary>
    ''' Runs after the Validating handler below, trying a leading-digit match only when nothing
    ''' ended up selected.
    ''' </summary>
    Private Sub qcbBatchNumber_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles qcbBatchNumber.Validated
        SelectBatchFromText()

    End Sub

    ''' <summary>
    ''' Keeps the digits found in the first four characters and left-pads them to four, so "12a"
    ''' becomes "0012". It then selects the match, runs SelectedIndexChanged directly so the
    ''' payment-due field follows the choice, and clears the text when no item matches.
    ''' </summary>
    Private Sub qcbBatchNumber_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qcbBatchNumber.Validating
        If Me.Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.UnDefined Then Return
        DisplayStatus("")
        Dim batchstr As String = Mid(qcbBatchNumber.Text, 1, 4).Trim
        If batchstr <> "" Then
            Dim strValCode As String = ""
            For i As Integer = 1 To batchstr.Length
                If IsNumeric(Mid(batchstr, i, 1)) Then
                    strValCode = strValCode & Mid(batchstr, i, 1)
                End If
            Next
            If strValCode.Length < 4 Then strValCode = strValCode.PadLeft(4, "0"c)

            SelectItemByString(qcbBatchNumber, strValCode, True, True, -1)
            qcbBatchNumber_SelectedIndexChanged(Nothing, New EventArgs)
            If qcbBatchNumber.SelectedIndex = -1 Then
                qcbBatchNumber.Text = ""
                DisplayStatus("Batch " + strValCode + " not found")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Payment due is disabled by default and enabled only when the selected batch's metadata has
    ''' type "X" and the user option below is set; an invisible combo, UnDefined mode or no
    ''' selection leaves it disabled.
    ''' </summary>
    Private Sub qcbBatchNumber_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qcbBatchNumber.SelectedIndexChanged
        Me.qdpPaymentDue.Enabled = False
        qdpPaymentDue.Editable = False
        Me.qdpPaymentDue.DateTextBox.TabStop = False

        If Not qcbBatchNumber.Visible OrElse _mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.UnDefined OrElse qcbBatchNumber.SelectedIndex < 0 Then Return


        Try

            Dim mdata As BatchMetaData = TryCast(qcbBatchNumber.ListItemTag(qcbBatchNumber.SelectedIndex), BatchMetaData)
            If Not mdata Is Nothing Then
                ' And evaluates both operands, so the security flag is read even when the type
                ' does not match.
                If mdata.BatchType = "X" _
                  And _APDCTLUserSec.Allow_a_Non_Zero_Batch_to_be_the_Revolving_Batch Then
                    Me.qdpPaymentDue.Enabled = True
                    qdpPaymentDue.Editable = True
                    Me.qdpPaymentDue.DateTextBox.TabStop = True
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tsbStopVendorLookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbStopVendorLookup.Click
        tsbStopVendorLookup.Visible = False
        UcVendorDisplay1.StopVendorLookup()
    End Sub


#End Region

#Region " ucVendorDisplay events "

    Private Sub UcVendorDisplay1__Message(ByVal Msg As String) Handles UcVendorDisplay1._Message
        DisplayStatus(Msg)
    End Sub

    ''' <summary>
    ''' Changing the vendor address marks the form dirty once Load has finished.
    ''' </summary>
    Private Sub UcVendorDisplay1__VendorAddressChanged(ByVal VendorAddress As String) Handles UcVendorDisplay1._VendorAddressChanged
        If Not _loadFormDone Then Return
        If Me.Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.UnDefined Then Return
        IsDirty = True

    End Sub
    ''' <summary>
    ''' Ends the lookup state that VendorLookupStarted opened: hides the stop button and clears the
    ''' status.
    ''' </summary>
    Private Sub UcVendorDisplay1__VendorLookupFinished() Handles UcVendorDisplay1._VendorLookupFinished
        IsVendorLookupDone = True
        tsbStopVendorLookup.Visible = False
        DisplayStatus("")
    End Sub

    Private Sub UcVendorDisplay1__VendorLookupStarted() Handles UcVendorDisplay1._VendorLookupStarted
        IsVendorLookupDone = False
        tsbStopVendorLookup.Visible = True
        DisplayStatus("Looking up Vendor ...")
    End Sub

    ''' <summary>
    ''' After Load, a vendor number change marks the form dirty. The discount field then shows the
    ''' vendor's discount in STR_00 format, for example 2 as "2.0", or is cleared when no vendor
    ''' record is held.
    ''' </summary>
    Private Sub UcVendorDisplay1__VendorNumberChanged(ByVal VendorNumber As String, ByVal vendorType As String) Handles UcVendorDisplay1._VendorNumberChanged

        If _loadFormDone AndAlso Me.Mode <> TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.UnDefined Then
            IsDirty = True
        End If

        If CurrVendorRecord Is Nothing Then
            qtbDiscount.Clear()
            Exit Sub
        Else
            qtbDiscount.Text = Format(UcVendorDisplay1.VendorDiscountPct, STR_00)
        End If

    End Sub


#End Region

    ''' <summary>
    ''' Reapplies the caption, including the user's district number and name, on every paint.
    ''' </summary>
    Private Sub frmIncreaseRCBalance_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        SetupFormCaption(Me, "Increase Revolving Cash Balance", _
            TELTANORNetBase.TELTANORClass.UserDiNo & " - " & TELTANORNetBase.TELTANORClass.UserDiName, "TELTANOR/OASIS")
    End Sub

    Private Sub form_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        HandleFormKeyDown(sender, e)
        If e.SuppressKeyPress Then
            ' this key press was handled by the form's handler
        Else
            ' this key press wasn't handled by the form's handler
        End If

    End Sub

    ''' <summary>
    ''' Starts as Add and no member here changes it, which is what lets SaveData reach AddRCRecord.
    ''' </summary>
    Private _mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.Add
    Private _AutonumberOn As Boolean = False
    Private _TnxType As String = "RC"
    ''' <summary>
    ''' Set at the end of Load; SetDirtyFlag and the vendor change handlers ignore changes until
    ''' then.
    ''' </summary>
    Private _loadFormDone As Boolean
    Private _IsDirty As Boolean = False
    Private _BatchNumber As String = ""
    Private _BatchDesc As String = ""
    Private _FormCaption As String = "Increase RC Balance "
    Private IsVendorLookupDone As Boolean = False
    ''' <summary>
    ''' Shared between the UI handlers and BackgroundWorker2's polling loop; set to True to stop
    ''' polling, and reset to False when the loop ends.
    ''' </summary>
    Private _IsAcctLookupDone As Boolean = False
    ''' <summary>
    ''' Reset in Load, set in FormClosing once the close is confirmed; stops dirty marking and the
    ''' transaction number check during teardown.
    ''' </summary>
    Private _FormClosing As Boolean = False
    Private _VendorSearchIsDone As Boolean = False

    Private _Addresses As Collection

    Private _numpadPlusDown As Boolean
    Private _TabDirectionBackward As Boolean
    Public Sub New()
        MyBase.New()
        InitializeComponent()


    End Sub
    ''' <summary>
    ''' Routes messages from the batch info label to this form's status display.
    ''' </summary>
    Private Sub UcBatchInfoLabel1_DisplayStatus(msg As String) Handles UcBatchInfoLabel1.DisplayStatus
        DisplayStatus(msg)
    End Sub

    Private Delegate Sub UpdateVendorTextDelegate(ByVal VendorNumber As String)


    ''' <summary>
    ''' Acts only when a batch environment of a type other than None exists and nothing is selected.
    ''' It takes the leading digits of the typed text, stopping at the first non-digit, so "12-A"
    ''' yields "12", while "A12" yields nothing and no selection is made. A Nothing environment
    ''' throws, and the empty Catch makes the call do nothing.
    ''' </summary>
    Private Sub SelectBatchFromText()
        Try
            If _currBatchEnvironment.BatchType = GlobalServerCalls.BatchEnvironment.BatchEnvironmentType.None Then Return
            With qcbBatchNumber
                If .SelectedIndex >= 0 Then Exit Sub
                Dim batchstr As String = ""
                Dim typedText As String = .Text.Trim
                batchstr = ""
                For j As Integer = 1 To 4
                    If typedText.Length >= j AndAlso IsNumeric(Mid(typedText, j, 1)) Then
                        batchstr = batchstr & Mid(typedText, j, 1)
                    Else
                        Exit For
                    End If
                Next
                If IsNumeric(batchstr) Then
                    ' Numeric input is normalised by GetFixedLengthString before it is matched
                    ' against the combo items.
                    batchstr = GetFixedLengthString(CInt(batchstr), 4, "0"c, False)
                End If
                If .SelectedIndex < 0 AndAlso IsNumeric(batchstr) Then
                    SelectItemByString(qcbBatchNumber, batchstr, True, True, -1)
                End If
            End With
        Catch ex As Exception
        End Try

    End Sub

End Class
