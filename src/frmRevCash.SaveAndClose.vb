Imports System.Data.SqlClient
Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.Security
Imports TELTANORSystem.DateFunctions

Partial Public Class frmRevCash
    Inherits Form
    Implements IDataForm

#Region " Windows Forms Designer generated code "

#End Region


    Private WithEvents _MessageForm As frmMessage


    Public Function SaveData() As Boolean Implements IDataForm.SaveData
        Dim _msg As String = ""
        Dim _row As Integer = -1
        Dim _NewTnxNo As String = ""
        Dim _success As Boolean = False

        Try
            Dim _BackupMode As Boolean
            ' This is set on every save attempt and cleared again when the form closes.
            _NeedASearch = True
            Me.Cursor = Cursors.WaitCursor

            DisplayStatus("Validation in progress, please be patient ...")

            Me.qgPV.EndEdit()
            ' The commit must happen before ValidateRC and GetData. Otherwise a value still being
            ' typed in the grid is neither validated nor saved.
            qgPV.GotoCell(0, 1, True)    'to get the last edited cell value into the row buffer

            Dim _BeforeDate As Date
            _BeforeDate = Now

            'check validation rules
            If Not ValidateRC() Then
                ' A failed validation returns before GetData, so nothing is sent to the database.
                Return False
            End If

            Dim _RowCount As Integer
            _RowCount = qgPV.GetTotalRows()
            'the last row is for adding a new row, so for gds purposes, always reduce the row count by 1 if 
            'the last line is for entry of a new line item
            If _RowCount > 0 AndAlso qgPV.AllowAddNew Then _RowCount = _RowCount - 1

            DisplayStatus("Data is Valid.  Saving " & _RowCount.ToString & " record" & IIf(_RowCount = 1, "", "s").ToString() & " ...")

            '********************** 
            'Save data to database
            '********************** 
            'get all data from the form and cash manager class
            GetData()

            'Save RC header and records
            Select Case _mode
                Case DATA_FORM_MODE.ADD_MODE
                    If _RCData.AddRCRecord(MyRCData, EntryPoint._MySocketProxy, _msg, _IsOverrideMode) Then
                        _success = True
                        If _AutonumberOn Then
                            Dim _Msg2 As String = ""
                            If IsNumeric(_RCData.NewRCNo) Then
                                _NewTnxNo = _RCData.NewRCNo
                                If Trim(_msg) <> "" Then
                                    Dim _msgstr() As String
                                    _msgstr = Split(_msg, vbCrLf)
                                    If _msgstr.Length > 1 Then
                                        ' This assumes the status line is the last line of the
                                        ' message, and drops it. For example, "A" & vbCrLf & "B" &
                                        ' vbCrLf & "Status 03 Done. " becomes "A" & vbCrLf & "B" &
                                        ' vbCrLf.
                                        ReDim Preserve _msgstr(_msgstr.Length - 2)
                                        _Msg2 = String.Join(vbCrLf, _msgstr) & vbCrLf 'assign all error messages except for the status 03 line since thats not an error message
                                    Else
                                        ' A lone line is shown only if it differs from the exact
                                        ' status text, trailing space included.
                                        If _msgstr(0) <> "Status 03 Done. " Then
                                            _Msg2 = _msgstr(0) & vbCrLf    'use the message if that's the case, it's probably an error message of some sort
                                        End If
                                    End If
                                End If

                                _SavedMsg = "Save Succeeded.  New RC # is " & _NewTnxNo

                                DisplayStatus(_SavedMsg)
                                ' The main window status bar also reports the new number, so it
                                ' stays visible after this form closes.
                                EntryPoint._mainForm.DisplayStatus("New RC # " & _NewTnxNo & " has been added", "", False, False)
                                If _ExitAfterSave Then
                                    MessageBox.Show("Save Succeeded.  The new RC # is " & _NewTnxNo & vbCrLf & _Msg2,
                                                    "Save Succeeded.  The new RC # is " & _NewTnxNo,
                                                    MessageBoxButtons.OK,
                                                    MessageBoxIcon.None,
                                                    MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                                    ClearDirtyFlag()
                                Else
                                    ' Reloading with the new number shows the record as stored in
                                    ' the database.
                                    RefreshData(True, True, _NewTnxNo)    'reget the data from the db so we can make sure everything was saved
                                End If
                            Else
                                DisplayStatus("Save Succeeded")
                                EntryPoint._mainForm.DisplayStatus("Save Succeeded", "", False, False)
                            End If
                        Else
                            ' Without autonumbering, the typed number becomes the record number,
                            ' padded to six digits. For example, "42" becomes "000042".
                            _NewTnxNo = qtbTNXNo.Text.PadLeft(6, "0")
                            _SavedMsg = "Save Succeeded.  New RC # is " & _NewTnxNo
                            DisplayStatus(_SavedMsg)
                            EntryPoint._mainForm.DisplayStatus("New RC # " & _NewTnxNo & " has been added", "", False, False)
                            If _ExitAfterSave Then
                                MessageBox.Show("Save Succeeded." & vbCrLf & "The new RC # is " & _NewTnxNo, "Saved",
                                                MessageBoxButtons.OK,
                                                MessageBoxIcon.None,
                                                MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                                ClearDirtyFlag()
                            Else
                                RefreshData(True, True, _NewTnxNo)    'reget the data from the db so we can make sure everything was saved
                            End If
                        End If
                        ' The dirty flag is cleared after every successful add, including the
                        ' refresh path, so closing will not ask to save again.
                        ClearDirtyFlag()
                    ElseIf _msg <> "" Then
                        DisplayStatus(_msg)
                        MessageBox.Show(_msg, "SaveRC",
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Error,
                                        MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                    End If

                Case DATA_FORM_MODE.EDIT_MODE
                    ' This marks the save as an edit, so the existing search row is refreshed
                    ' further down.
                    _BackupMode = True
                    Dim _Now As DateTime
                    _Now = Now
                    If _RCData.UpdateRCRecord(MyRCData, EntryPoint._MySocketProxy, _msg, _IsOverrideMode) Then
                        _success = True
                        _SavedMsg = "Save succeeded"
                        DisplayStatus(_SavedMsg)
                        _NewTnxNo = MyRCData._RevCashHeaderData.RevCashHeader.No
                        ' A reply of just "done", in any case and with spaces trimmed, shows no
                        ' message box.
                        If _msg <> "" AndAlso _msg.ToLower.Trim <> "done" Then
                            Dim _doneidx As Integer
                            ' InStr is 1-based, so only text before the status marker is kept. For
                            ' example, in "Warn X Status 03 Done." the marker is at 8, leaving the
                            ' first 7 characters. A marker at position 1 leaves the whole message.
                            _doneidx = InStr(_msg, "Status 03 Done.", 0)
                            If _doneidx > 1 Then
                                _msg = _msg.Substring(0, _doneidx - 1)
                            End If
                            MessageBox.Show(_SavedMsg & " for RC " & _NewTnxNo.ToString() & vbCrLf & _msg, "Save RC",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information,
                                MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                        End If
                        ClearDirtyFlag()
                    ElseIf _msg <> "" Then
                        DisplayStatus(_msg)
                        MessageBox.Show(_msg, "SaveRC", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                    End If
            End Select

            If _success Then
                ' add result to the list view on the main form
                With EntryPoint._mainForm.ucRevCashPaymentsResults
                    _row = .GetRowIndex(_NewTnxNo)
                    Dim _SearchIdx As Integer = .GetSearchDataIndex(_NewTnxNo)
                    'check for existence in the main grid and the search results variable used to keep it synchronized
                    If _row = -1 And _SearchIdx = -1 Then   'do nothing if both lookup cases return -1
                        If _PrefAppendToGridRC = False Then Return True   'prevents adding a record to the Main screen grid or Search Results
                        'continue only if a new record is added to the results (just below this right here)                    
                    End If
                    If _NewTnxNo <> "" Then

                        ' The results are synchronized only while the results control sits in the
                        ' pSearchResults panel.
                        If .Parent IsNot Nothing AndAlso .Parent.Name = "pSearchResults" Then
                            ' get the newly added record into the results part of the panel, but don't show or change it
                            Dim ARCPmt As New RCPYMTInfo
                            ' Equal low and high numbers limit the search to the one saved record.
                            ARCPmt.SearchParms.TNXLoNumber = _NewTnxNo
                            ARCPmt.SearchParms.TNXHiNumber = _NewTnxNo
                            ARCPmt.SearchParms.District = TELTANORClass.UserDiNo
                            ARCPmt.SearchParms.FiscalYear = TELTANORClass.UserYear
                            ARCPmt.SearchParms.TransType = TransType
                            'clear fields not needed for search
                            ARCPmt.SearchParms.AuditDateHi = ARCPmt.SearchParms.MinDate
                            ARCPmt.SearchParms.AuditDateLo = ARCPmt.SearchParms.MinDate
                            ARCPmt.SearchParms.AuditID = ""
                            ARCPmt.SearchParms.BatchHiNumber = ""
                            ARCPmt.SearchParms.BatchLoNumber = ""
                            ARCPmt.SearchParms.DateEnteredHi = ARCPmt.SearchParms.MinDate
                            ARCPmt.SearchParms.DateEnteredLo = ARCPmt.SearchParms.MinDate
                            ARCPmt.SearchParms.DatePaidHi = ARCPmt.SearchParms.MinDate
                            ARCPmt.SearchParms.DatePaidLo = ARCPmt.SearchParms.MinDate
                            ARCPmt.SearchParms.Description = ""
                            ARCPmt.SearchParms.Filler = ""
                            ARCPmt.SearchParms.InvDateHi = ARCPmt.SearchParms.MinDate
                            ARCPmt.SearchParms.InvDateLo = ARCPmt.SearchParms.MinDate
                            ARCPmt.SearchParms.UnpaidOnlyFlag = ""
                            ARCPmt.SearchParms.VendorHiNumber = ""
                            ARCPmt.SearchParms.VendorLoNumber = ""
                            ARCPmt.SearchParms.VendorName = ""
                            ARCPmt.SearchParms.PaymentDueHi = ARCPmt.SearchParms.MinDate
                            ARCPmt.SearchParms.PaymentDueLo = ARCPmt.SearchParms.MinDate
                            ARCPmt.Search(EntryPoint._MySocketProxy, ARCPmt.GetTypeCmd, "05")
                            If ARCPmt._SearchData IsNot Nothing Then
                                ' The indices are looked up again after the search, so the add and
                                ' update branches below use current positions.
                                _row = .GetRowIndex(_NewTnxNo)
                                _SearchIdx = .GetSearchDataIndex(_NewTnxNo)
                                'check for existence in the main grid and the search results variable used to keep it synchronized
                                If _row = -1 And _SearchIdx = -1 Then
                                    Try
                                        ' Exit Try skips only the append. The update,
                                        ' AcceptChanges and row highlighting below still run.
                                        If _PrefAppendToGridRC = False Then Exit Try   'prevents adding a record to the Main screen grid or Search Results
                                        If _RCData._SearchData Is Nothing Then
                                            ReDim _RCData._SearchData(0)
                                        Else
                                            ' This grows the array by one. For example, length 3
                                            ' gives ReDim(3), length 4, and the new slot is at
                                            ' index 3. A Nothing array starts at length 1.
                                            ReDim Preserve _RCData._SearchData(_RCData._SearchData.Length)
                                        End If
                                        _RCData._SearchData(_RCData._SearchData.Length - 1) = New RCPYMTInfo.RevCashSearchResults
                                        ' Only the first search hit is copied; it is taken to be
                                        ' the saved record.
                                        _RCData._SearchData(_RCData._SearchData.Length - 1).AuditID = ARCPmt._SearchData(0).AuditID
                                        _RCData._SearchData(_RCData._SearchData.Length - 1).AuditTime = ARCPmt._SearchData(0).AuditTime
                                        _RCData._SearchData(_RCData._SearchData.Length - 1).BatchNumber = ARCPmt._SearchData(0).BatchNumber
                                        _RCData._SearchData(_RCData._SearchData.Length - 1).DateEntered = ARCPmt._SearchData(0).DateEntered
                                        _RCData._SearchData(_RCData._SearchData.Length - 1).DatePaid = ARCPmt._SearchData(0).DatePaid
                                        _RCData._SearchData(_RCData._SearchData.Length - 1).Desc = ARCPmt._SearchData(0).Desc
                                        _RCData._SearchData(_RCData._SearchData.Length - 1).District = ARCPmt._SearchData(0).District
                                        _RCData._SearchData(_RCData._SearchData.Length - 1).FiscalYear = ARCPmt._SearchData(0).FiscalYear
                                        _RCData._SearchData(_RCData._SearchData.Length - 1).HoldFlag = ARCPmt._SearchData(0).HoldFlag
                                        _RCData._SearchData(_RCData._SearchData.Length - 1).InvoiceDate = ARCPmt._SearchData(0).InvoiceDate
                                        _RCData._SearchData(_RCData._SearchData.Length - 1).ItemNo = ARCPmt._SearchData(0).ItemNo
                                        _RCData._SearchData(_RCData._SearchData.Length - 1).TransType = ARCPmt._SearchData(0).TransType
                                        _RCData._SearchData(_RCData._SearchData.Length - 1).VendorAddr = ARCPmt._SearchData(0).VendorAddr
                                        _RCData._SearchData(_RCData._SearchData.Length - 1).VendorName = ARCPmt._SearchData(0).VendorName
                                        _RCData._SearchData(_RCData._SearchData.Length - 1).VendorNumber = ARCPmt._SearchData(0).VendorNumber
                                        _RCData._SearchData(_RCData._SearchData.Length - 1).WarrantNo = ARCPmt._SearchData(0).WarrantNo
                                        ' With no table yet, the whole array, new entry included,
                                        ' becomes the results table. Otherwise only the new row is
                                        ' appended, which relies on both datasets having the same
                                        ' column layout.
                                        If _RCData.SearchDataAsDataset.Tables.Count = 0 Then
                                            'this populates _rcdata.searchdataasdataset.tables(0) with _rcdata._searchdata, including the new record (_rcdata._searchdata(_rcdata._searchdata.length-1)
                                            _RCData.AddDataToResultsGrid()
                                            ' The row index is read again after the row is added,
                                            ' so the highlighting below can find the new row.
                                            _row = .GetRowIndex(_NewTnxNo)  'added 2/22/2023 to prevent failure later on with _row lookup if off by one
                                        Else
                                            _RCData.SearchDataAsDataset.Tables(0).Rows.Add(ARCPmt.SearchDataAsDataset.Tables(0).Rows(0).ItemArray)
                                            _row = .GetRowIndex(_NewTnxNo)  'added 2/22/2023 to prevent failure later on with _row lookup if off by one
                                        End If
                                    Catch ex As Exception
                                        'record not found so skip save to grid stuff
                                    End Try
                                End If
                                ' In add mode an appended record leaves _SearchIdx at -1, so only
                                ' records already present are updated here.
                                If _SearchIdx > -1 Then   'update the existing record data in the grid and the search result variables used to keep it synchronized
                                    Try
                                        _RCData._SearchData(_SearchIdx).AuditID = ARCPmt._SearchData(0).AuditID
                                        _RCData._SearchData(_SearchIdx).AuditTime = ARCPmt._SearchData(0).AuditTime
                                        _RCData._SearchData(_SearchIdx).BatchNumber = ARCPmt._SearchData(0).BatchNumber
                                        _RCData._SearchData(_SearchIdx).DateEntered = ARCPmt._SearchData(0).DateEntered
                                        _RCData._SearchData(_SearchIdx).DatePaid = ARCPmt._SearchData(0).DatePaid
                                        _RCData._SearchData(_SearchIdx).Desc = ARCPmt._SearchData(0).Desc
                                        _RCData._SearchData(_SearchIdx).District = ARCPmt._SearchData(0).District
                                        _RCData._SearchData(_SearchIdx).FiscalYear = ARCPmt._SearchData(0).FiscalYear
                                        _RCData._SearchData(_SearchIdx).HoldFlag = ARCPmt._SearchData(0).HoldFlag
                                        _RCData._SearchData(_SearchIdx).InvoiceDate = ARCPmt._SearchData(0).InvoiceDate
                                        _RCData._SearchData(_SearchIdx).ItemNo = ARCPmt._SearchData(0).ItemNo
                                        _RCData._SearchData(_SearchIdx).TransType = ARCPmt._SearchData(0).TransType
                                        _RCData._SearchData(_SearchIdx).VendorAddr = ARCPmt._SearchData(0).VendorAddr
                                        _RCData._SearchData(_SearchIdx).VendorName = ARCPmt._SearchData(0).VendorName
                                        _RCData._SearchData(_SearchIdx).VendorNumber = ARCPmt._SearchData(0).VendorNumber
                                        _RCData._SearchData(_SearchIdx).WarrantNo = ARCPmt._SearchData(0).WarrantNo
                                        ' The data row is refreshed only in edit mode; _BackupMode
                                        ' stays False when adding.
                                        If _BackupMode Then _RCData.UpdateDataRow(_SearchIdx)
                                    Catch ex As Exception
                                        'record not found so skip save to grid stuff
                                    End Try
                                End If
                                ' Accepting changes keeps the added or edited rows from showing as
                                ' pending changes in the dataset.
                                _RCData.SearchDataAsDataset.AcceptChanges()
                                Try
                                    ' search results grid is frozen so only change the one row that was added back to the results or the new row
                                    ' of data added to the existing search results
                                    If _row > -1 Then
                                        ' An existing row is recolored blue without moving the
                                        ' view. A new row is selected instead.
                                        If _SearchIdx > -1 Then     'update the row change color and leave the view alone
                                            .qgResults.ChangeARowsForeColor(_row, Color.Blue)
                                        Else                        'change the row color and go to it (if ADD MODE)
                                            .qgResults.GoToRow(_row)
                                        End If
                                    End If
                                Catch ex As Exception
                                    Console.WriteLine("frmRevCash.SaveData() SEARCH ERROR: " & ex.Message)
                                End Try
                            Else
                                Console.WriteLine("fmRevCash.SaveData: Newly added record not found in search for Tnx# " & _NewTnxNo.ToString)
                            End If
                        End If
                    End If
                End With
                ' This returns True once the save succeeds, even when synchronizing the grid
                ' failed.
                Return True
            Else
                ' The match on "line:" ignores case. Mid is 1-based, so the text before the first
                ' "line:" is dropped.
                If InStr(LCase(_msg), "line:", 0) > 0 Then  'self set row error (from the custom save rules functions)
                    Dim _idx As Integer
                    Dim _errmsg As String
                    _idx = InStr(LCase(_msg), "line:", 0)
                    _errmsg = Mid(_msg, _idx)
                    'strip out extra spaces in the messages and fix commas
                    Try
                        If _errmsg.EndsWith(",") Then
                            _errmsg = _errmsg.TrimEnd(",")
                        End If
                        Dim _msgitems() As String
                        _msgitems = Split(_errmsg, vbCrLf)
                        For _i As Integer = 0 To _msgitems.Length - 1
                            ' Each pass turns every run of three spaces into one. For example,
                            ' five spaces become three, then one. Two spaces in a row are left as
                            ' they are.
                            While InStr(_msgitems(_i), "   ") > 0
                                _msgitems(_i) = Replace(_msgitems(_i), "   ", " ")
                            End While
                        Next
                        ' The message lines are joined with ", " so the error fits on the one-line
                        ' status bar.
                        _errmsg = Trim(Join(_msgitems, ", "))
                        If _errmsg.EndsWith(",") Then
                            _errmsg = _errmsg.TrimEnd(",")
                        End If
                        _errmsg = Replace(_errmsg, vbCrLf, ", ")
                    Catch ex As Exception
                        'do nothing
                    End Try
                    DisplayStatus("Save Failed: " & _errmsg)
                Else
                    'throw out ", " contiguous spaces and fix commas
                    Dim _errmsg As String
                    _errmsg = _msg
                    Try
                        If _errmsg.EndsWith(",") Then
                            _errmsg = _errmsg.TrimEnd(",")
                        End If
                        Dim _msgitems() As String
                        _msgitems = Split(_errmsg, vbCrLf)
                        For _i As Integer = 0 To _msgitems.Length - 1
                            While InStr(_msgitems(_i), "   ") > 0
                                _msgitems(_i) = Replace(_msgitems(_i), "   ", " ")
                            End While
                        Next
                        _errmsg = Trim(Join(_msgitems, ", "))
                        If _errmsg.EndsWith(",") Then
                            _errmsg = _errmsg.TrimEnd(",")
                        End If
                        _errmsg = Replace(_errmsg, vbCrLf, ", ")
                    Catch ex As Exception
                        'do nothing
                    End Try
                    DisplayStatus("Save Failed: " & _errmsg)
                End If
                Return False
            End If
        Catch ex As Exception
            Console.WriteLine("frmRevCash.SaveData() SAVE ERROR: " & ex.Message)
            DisplayStatus("frmRevCash.SaveData() SAVE ERROR: " & ex.Message)
            Return False
        Finally
            ' The cursor is reset on every exit, including the early return when validation fails.
            Me.Cursor = Cursors.Default
        End Try
    End Function

    Public Function SaveData(data As Object) As Boolean Implements IDataForm.SaveData
    End Function

    Public Sub SetDirtyFlag() Implements IDataForm.SetDirtyFlag
        'this assumes that the screen is in add or inspect mode.  
        'If it's adding or updating a secondary file, assume it's 'dirty' also.  This is in cases
        'like BillCodes, Susceptibility codes, etc.
        'The _IsDirty flag is only used when closing the form to check to see if the user wanted
        'to save anything first
        If _FormLoaded AndAlso Mode <> DATA_FORM_MODE.INSPECT_MODE AndAlso _FormIsClosing = False Then
            _IsDirty = True
            If _SSManager IsNot Nothing Then
                ' The "*" is shown only when the status strip has a tsiDirty item.
                If _SSManager.UpperStatusStrip.Items.ContainsKey("tsiDirty") Then
                    _SSManager.UpperStatusStrip.Items("tsiDirty").Text = "*"
                End If
            End If
        End If
    End Sub

    Public Sub SetFormMode() Implements IDataForm.SetFormMode
        'do nothing except satisfy the interface requirement
    End Sub

    Public Sub SetFormMode(mode As DATA_FORM_MODE) Implements IDataForm.SetFormMode
        ' A Static local keeps its value across calls for this form instance. If cmdChange,
        ' cmdInspect or cmdAdd call back into SetFormMode, the nested call is ignored until the
        ' outer one finishes.
        Static _SettingFormReentry As Boolean
        If _SettingFormReentry = True Then Exit Sub
        _SettingFormReentry = True
        Try
            If mode = DATA_FORM_MODE.EDIT_MODE Then
                cmdChange()
            ElseIf mode = DATA_FORM_MODE.INSPECT_MODE Then
                cmdInspect()
            ElseIf mode = DATA_FORM_MODE.ADD_MODE Then
                cmdAdd()
            End If
            'end mode selection
        Catch ex As Exception
            'do nothing
        Finally
            ' The guard is reset in Finally so a failing mode change cannot lock out later calls.
            _SettingFormReentry = False
        End Try
    End Sub

    Public Overloads Sub ShowForm(caller As Object) Implements IDataForm.ShowForm
        'do nothing except satisfy the interface requirement
    End Sub

    Public Overloads Sub ShowForm(caller As Object, mode As DATA_FORM_MODE) Implements IDataForm.ShowForm
        'do nothing except satisfy the interface requirement
    End Sub

    Public Function ValidateData() As Boolean Implements IDataForm.ValidateData
        Return Nothing
    End Function

    Public Function ValidateData(data As Object) As Boolean Implements IDataForm.ValidateData
        Return ValidateData()
    End Function

    Private Sub frmRevCash_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        WindowMenu_Add(Me, "", True)
        Try
            ' A failure while removing handlers does not stop the form from closing.
            RemoveHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    Private Sub frmRevCash_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'code to check for pending save on closing
        If _IsDirty Then
            ' If the user declines to close, the close is cancelled and nothing below runs, so no
            ' widths or sizes are stored.
            If Not ConfirmClose("Revolving Cash (RC)") Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        _SkipValidation = False
        Try
            If _MessageForm IsNot Nothing AndAlso Not _MessageForm.IsDisposed Then
                _MessageForm.CloseForm()
            End If
        Catch ex As Exception
            'do nothing else
        End Try
        'Code to save user auto size changes on closing
        Try
            Dim _colWidths() As Integer
            _colWidths = qgPV.GetColumnWidths()
            ' The array is sized to match the grid. For example, 5 columns give an upper bound of
            ' 4.
            ReDim _RCData.frmRevCashColumnWidths(_colWidths.Length - 1)
            _colWidths.CopyTo(_RCData.frmRevCashColumnWidths, 0)

            ' Location and size are stored only in the Normal state, so the bounds of a maximized
            ' or minimized window are not saved.
            If Me.WindowState = FormWindowState.Normal Then
                Try
                    SaveColumnWidthsLocSize(Me, qgPV, _RCData.frmRevCashColumnWidths, _RCData.frmRevCashLocSize, Nothing, Nothing)
                Catch ex As Exception
                    'do nothing else
                End Try
            Else
                'only save the column width in this state
                Try
                    SaveColumnWidthsLocSize(Me, qgPV, _RCData.frmRevCashColumnWidths, "", Nothing, Nothing)
                Catch ex As Exception
                    'do nothing else
                End Try
            End If
            ' The lookup menu setting is stored with the other layout values.
            _RCData.frmRevCashSizeLookupChecked = mnuOptions_DoubleClickForLookup.CheckState = CheckState.Checked

            ' The form is hidden first so it disappears while the closing work finishes.
            Me.Visible = False
            If _NeedASearch And EntryPoint._mainForm.ucRevCashPaymentsResults._RCBindingSource.Count > 0 Then
            End If
            _NeedASearch = False
            'End of user resize code
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
        DisplayStatus("")
        e.Cancel = False
    End Sub

End Class
