' Connects the end-of-year mass transaction view model to the form's filter dropdowns, date
' pickers and records grid. A dropdown closing, a date change or a filter control's Validated
' event marks the filters as changed and calls ApplyFilterSelectionChanges. That method copies the
' control values into the model's filter through ApplyFilters, then ApplySorting re-sorts the
' model, rebinds the controls with BindData and puts the dropdown choices back with
' RestoreFilterSelections. The shared _ignoreValidation flag and per-method static busy flags stop
' the events raised by rebinding and reselecting from starting another pass, and _isDirty decides
' whether a pass is needed at all. DisplayData is the entry point, and the context menus and
' toolbar open related views, print, and bulk-set invoice dates and descriptions.
Imports TELTANORSystem.TELTANORNetBase
Imports System.ComponentModel

Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.GUI.Controls.DataGridEnumCollection
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.Databases.GLDSYS
Imports CybeLia.EndOfYearMassTransactionsManager

''' <summary>
''' The form used to display and operate on PO Accounts that match a particular set of filters,
''' when managing End-of-Year Mass Transactions.
''' </summary>
Partial Public Class frmEMInfo
    Inherits System.Windows.Forms.Form

#Region "Fields"

#End Region

#Region "Properties"

    ''' <summary>
    ''' Passes through the model's district, so it is Nothing until a model has been assigned.
    ''' </summary>
    Public ReadOnly Property Dist As DISTRICT
        Get
            If _model IsNot Nothing Then Return _model.Dist
            Return Nothing
        End Get
    End Property


#End Region
#Region "Methods"

    ''' <summary>
    ''' Displays data from supplied model.
    ''' </summary>
    ''' <param name="model">The model containing records and other information that will
    ''' be displayed in a grid view.</param>
    Public Shared Sub DisplayData(model As POAccountRecordsViewModel)
        ' Only one form of this name is kept open: if none is found a new one is built with the
        ' model and shown, otherwise the instance held in _emForm gets the new model.
        If Not Application.OpenForms.Cast(Of Form).Any(Function(f) f.Name = "frmEMInfo") Then
            _emForm = New frmEMInfo With {._model = model} : _emForm.Show()
        Else
            ' On reuse, ApplySorting with no index reapplies the saved sort column and direction,
            ' and in doing so rebinds the grid and dropdowns to the new model's data.
            _emForm._model = model : _emForm.ApplySorting() : _emForm.Activate()
        End If
    End Sub

    ''' <summary>
    ''' Reports whether any grid column is invisible; because errors are skipped, a failure leaves
    ''' the result False.
    ''' </summary>
    Private Function AreColumnsHidden() As Boolean
        Dim retval As Boolean = False

        On Error Resume Next

        retval = qgRecords.Columns.Cast(Of DataGridViewColumn).Any(Function(dgvc) dgvc.Visible = False)

        Return retval
    End Function
    ''' <summary>
    ''' Makes every grid column visible; an error on one column does not stop the rest.
    ''' </summary>
    Private Sub UnHideAllColums()
        On Error Resume Next

        qgRecords.Columns.Cast(Of DataGridViewColumn).ToList().ForEach(Sub(dgvc) dgvc.Visible = True)
    End Sub
    ''' <summary>
    ''' Sets default (search all data) filters.
    ''' </summary>
    Private Sub ClearAllDatesAndDropdowns()
        ' Clears every date picker on the form, then puts each combo in the filter group on its
        ' first item; errors are skipped so a combo with no items doesn't block the others.
        On Error Resume Next

        ClearDatesOnForm(Me)
        grpFilters.Controls.OfType(Of TELTANORComboBox).ToList().ForEach(Sub(c) c.SelectedIndex = 0)
    End Sub


    ''' <summary>
    ''' Databind dropdown boxes and results grid
    ''' </summary>
    ''' <remarks>Filter dropdown boxes and bind to the filtered data in the view model</remarks>
    Private Sub BindData()
        ' Without a model there is nothing to bind, so the controls keep their current data.
        If _model Is Nothing Then Exit Sub

        ' Assigning a DataSource raises the combos' selection events, and this flag makes those
        ' handlers return early so binding does not start filtering again.
        _ignoreValidation = True

        Try
            cmbPONo.DataSource = _model.SelectionsViewModel.PONumbers

            cmbReqNo.DataSource = _model.SelectionsViewModel.ReqNumbers

            cmbVendor.DataSource = _model.SelectionsViewModel.VendorNumbers

            cmbAccountClass.DataSource = _model.SelectionsViewModel.FormattedAccountClasses

            cmbAccountField.DataSource = _model.SelectionsViewModel.AccountFields

            cmbFieldValue.DataSource = _model.SelectionsViewModel.AccountFieldValues

            Me.qgRecords.DataSource = _model.SelectionsViewModel.Records

            ' Compares grid rows with the unfiltered record count, for example 25 of 100 gives
            ' "Displaying 25 of 100 records."
            DisplayStatus("Displaying " & qgRecords.Rows.Count.ToString & " of " & _model.OriginalRecords.Count.ToString & " records.")
        Catch exBind As Exception
        Finally

            ' Reset in Finally so that a binding error, which is swallowed here, does not leave
            ' event handling switched off.
            _ignoreValidation = False

        End Try

    End Sub
    ''' <summary>
    ''' Loop through the cloned selections view model to link to the original selections view model
    ''' </summary>
    Private Function GetClonedRecords(records As List(Of POAccountRecord)) As List(Of POAccountRecord)
        ' Builds a new record for each input record from the model's district and the text of
        ' fields 0 to 13, so each input needs at least fourteen fields; a Nothing list gives
        ' Nothing.
        Dim newList As List(Of POAccountRecord) = Nothing

        If records Is Nothing Then Return Nothing

        newList = New List(Of POAccountRecord)

        records.ForEach(Sub(r) newList.Add(New POAccountRecord(_model.Dist, {r.Fields(0).ToString, r.Fields(1).ToString, r.Fields(2).ToString, r.Fields(3).ToString, r.Fields(4).ToString,
                                                                           r.Fields(5).ToString, r.Fields(6).ToString, r.Fields(7).ToString, r.Fields(8).ToString,
                                                                           r.Fields(9).ToString, r.Fields(10).ToString, r.Fields(11).ToString, r.Fields(12).ToString, r.Fields(13).ToString})))
        Return newList
    End Function
    Private Sub ApplyFilters()
        ' Errors are skipped, so a combo that fails to convert does not stop the remaining filter
        ' values and dates from being set.
        On Error Resume Next

        If _model Is Nothing Then Exit Sub

        With _model.Filter
            .PONo = CStr(cmbPONo.SelectedValue)
            .ReqNo = CStr(cmbReqNo.SelectedValue)
            .VendorName = CStr(cmbVendor.SelectedValue)
            .AccountClass = CStr(cmbAccountClass.SelectedValue)
            .AccountField = CStr(cmbAccountField.SelectedValue)
            .AccountFieldValue = CStr(cmbFieldValue.SelectedValue)

            Dim newDateFrom As Date = dtpDateFrom.DateOnScreen
            Dim newDateTo As Date = dtpDateTo.DateOnScreen

            ' Makes a half-filled range open-ended: only To set gives From 1/1/1001, only From set
            ' gives To 12/1/9999; with both set and To earlier, e.g. From 3/10 and To 3/5, the To
            ' picker moves to 3/10 and the range becomes that one day.
            If isZeroDate(newDateFrom) And Not isZeroDate(newDateTo) Then
                newDateFrom = #1/1/1001#
            ElseIf isZeroDate(newDateTo) And Not isZeroDate(newDateFrom) Then
                newDateTo = #12/1/9999#
            ElseIf newDateTo < newDateFrom Then
                ' Changing the To picker raises its ValueChanged event, but when this runs inside
                ' ApplyFilterSelectionChanges the ignore flag is on, so that handler returns
                ' without starting another pass.
                dtpDateTo.Value = dtpDateFrom.DateOnScreen
                newDateTo = newDateFrom
            End If

            .DateFrom = newDateFrom
            .DateTo = newDateTo
        End With

        ' The model applies the filter values just copied in, and the next sort and rebind show
        ' the result.
        _model.ApplyFilters()

    End Sub

    ''' <summary>
    ''' Apply the last saved sort order to the grid
    ''' </summary>
    Private Sub ApplySorting()
        ' Clears the ignore flag first because callers such as ApplyFilterSelectionChanges have
        ' set it, and the overload would otherwise exit at its guard; -1 keeps the saved column
        ' and direction.
        _ignoreValidation = False
        ApplySorting(-1)
    End Sub
    ''' <summary>
    ''' Apply sorting with a column index that is associated with the expected data type in
    ''' lazy sorted integer lookup.
    ''' </summary>
    ''' <param name="columnIndex">The column index of data grid view.</param>
    Private Sub ApplySorting(columnIndex As Integer)

        ' Static local, so one busy flag is kept per form instance across all calls of this
        ' method.
        Static busy As Boolean

        'Exit on null model
        If _model Is Nothing Then Exit Sub

        'Don't do anything if validation is set to ignored
        If _ignoreValidation Then Exit Sub

        'Mark as busy.
        _ignoreValidation = True

        'Exit on recursive call.
        If busy Then Exit Sub

        'Mark as busy (used in the call for unnamed try/finally)
        busy = True

        'Use Property Name (but the property name has to match the grid column's DataPropertyName)
        Dim sortColumn As String = qgRecords.Columns(__emMaintSortColumnIndex).DataPropertyName
        ' The column type is looked up with the same index as the grid column, so the type list
        ' must follow grid column order.
        Dim sortColumnType As Type = EndOfYearMassTransactionsManager.__columnDataTypes.ElementAt(__emMaintSortColumnIndex)
        Dim sortColumnDesc As Boolean = __emMaintSortDescending

        'A column index is being passed in - set the sort field
        If columnIndex >= 0 Then
            ' Clicking the current sort column flips its direction, while a new column starts
            ' descending; e.g. saved column 3 descending then index 3 gives ascending, and index 5
            ' gives column 5 descending.
            sortColumn = qgRecords.Columns(columnIndex).DataPropertyName
            sortColumnType = EndOfYearMassTransactionsManager.__columnDataTypes.ElementAt(columnIndex)

            'Interchange the sort fields
            If __emMaintSortColumnIndex = columnIndex Then
                sortColumnDesc = Not sortColumnDesc
            Else
                __emMaintSortColumnIndex = columnIndex
                sortColumnDesc = True
            End If

            ' The direction is stored back in the shared settings so the next call without an
            ' index reuses it.
            __emMaintSortDescending = sortColumnDesc
        End If

        'Sort the results
        If Not String.IsNullOrEmpty(sortColumn) Then

            Try
                ' Sorting by PO number adds LineNo2Digit as a decimal second key so the lines
                ' within each PO stay in order.
                If sortColumn = "PONo" Then
                    _model.ApplySorting(sortColumn, "LineNo2Digit", sortColumnType, GetType(Decimal), sortColumnDesc)
                Else
                    _model.ApplySorting(sortColumn, sortColumnType, sortColumnDesc)
                End If
                'Rebind views (the rows get re-arranged automatically)
                Me.BindData()

                'Restore the original selections into the filters view model
                Me.RestoreFilterSelections()
            Catch exFilter As Exception

            Finally
                'Unmark form as busy.
                _ignoreValidation = False
                ' Both flags are cleared in Finally, so they reset whether sorting, binding or
                ' restoring throws; those exceptions are swallowed.
                busy = False 'Set busy to false

            End Try
        End If

    End Sub
    ''' <summary>
    ''' Apply the action of filtering changes
    ''' </summary>
    Private Sub ApplyFilterSelectionChanges()

        ' Static local, so re-entry from events raised while filtering is skipped for this form
        ' instance.
        Static busy As Boolean


        'Don't do anything if validation is set to ignored.
        If _ignoreValidation Then Exit Sub

        'Mark as busy.
        _ignoreValidation = True

        ' A pass only runs when some control has marked the filters as changed since the last
        ' restore.
        If Not _isDirty Then Exit Sub

        'Skip processing if a recursive call.
        If busy Then Exit Sub

        'Mark as busy (used in call for unnamed try/finally)
        busy = True
        ' Filtering must come before sorting, because ApplySorting rebinds the filtered records
        ' and RestoreFilterSelections clears _isDirty, so later events find nothing to do.
        Try

            'Apply filters if asked
            ApplyFilters()

            'Apply sorts according to current settings
            ApplySorting()

        Catch ex As Exception

        Finally
            _ignoreValidation = False
            busy = False
        End Try
    End Sub
    ''' <summary>
    ''' Clear all filters on datagrid view
    ''' </summary>
    Private Sub ClearFilters()

        Try
            ' The flag is on while controls are reset so their change events don't filter
            ' half-cleared values.
            _ignoreValidation = True

            ClearAllDatesAndDropdowns()

            ' Setting the account field to -1 now and back to 0 after the model is cleared makes
            ' the second assignment a real index change, which runs its SelectedIndexChanged
            ' handler with the flag off and reloads the field value list.
            cmbAccountField.SelectedIndex = -1

            _ignoreValidation = False

            'Clear any filters from view model and refresh display
            If _model Is Nothing Then Exit Sub

            _model.ClearFilters()

            ' Marks the filters as changed so the caller's following ApplyFilterSelectionChanges
            ' re-filters and re-sorts with cleared values.
            _isDirty = True

            cmbAccountField.SelectedIndex = 0 'this should force the databinding to restore the default account class value

        Catch exClear As Exception

        Finally
            _ignoreValidation = False
        End Try

    End Sub

    ''' <summary>
    ''' Databinding function to sort grid by filtered dropdown elements
    ''' </summary>
    ''' <remarks>Restore selected dropdown selections for filtered mass transaction list
    ''' after grid is sorted</remarks>
    Private Sub RestoreFilterSelections()

        ' Rebinding the DataSources resets the combos, so each one is pointed back at the string
        ' held in the model's filter.
        _ignoreValidation = True

        Try
            cmbPONo.SelectedItem = _model.Filter.PONo
            cmbReqNo.SelectedItem = _model.Filter.ReqNo
            cmbVendor.SelectedItem = _model.Filter.VendorName
            cmbAccountClass.SelectedItem = _model.Filter.AccountClass
            cmbAccountField.SelectedItem = _model.Filter.AccountField
            cmbFieldValue.SelectedItem = _model.Filter.AccountFieldValue
            ' The controls now match the model's filter, so later events do not start another
            ' filter pass.
            _isDirty = False

        Catch exRestore As Exception

        End Try

        _ignoreValidation = False

    End Sub

    ''' <summary>
    ''' Sets the left invoice date on each record bound to the grid; a blank (zero) date on the
    ''' picker leaves every record unchanged, and Refresh repaints the grid so new values show.
    ''' </summary>
    Private Sub UpdateInvoiceDateLForAllRecords()
        On Error Resume Next

        _model.SelectionsViewModel.Records.ForEach(Sub(r)
                                                       Dim newInvoiceDate As Date = dtpInvoiceDateL.DateOnScreen

                                                       If isZeroDate(newInvoiceDate) Then Exit Sub

                                                       r.InvoiceDateL = newInvoiceDate

                                                   End Sub)
        qgRecords.Refresh()

    End Sub

    ''' <summary>
    ''' Same as the left-date update but for the right invoice date and its picker.
    ''' </summary>
    Private Sub UpdateInvoiceDateRForAllRecords()
        On Error Resume Next

        _model.SelectionsViewModel.Records.ForEach(Sub(r)
                                                       Dim newInvoiceDate As Date = dtpInvoiceDateR.DateOnScreen

                                                       If isZeroDate(newInvoiceDate) Then Exit Sub

                                                       r.InvoiceDateR = newInvoiceDate

                                                   End Sub)
        qgRecords.Refresh()

    End Sub

    ''' <summary>
    ''' Sets the left invoice description on each bound record from the trimmed text box; blank or
    ''' all-space text changes nothing.
    ''' </summary>
    Private Sub UpdateInvoiceDescLForAllRecords()
        On Error Resume Next

        _model.SelectionsViewModel.Records.ForEach(Sub(r)
                                                       Dim newDescription As String = Trim(txtInvoiceDescriptionL.Text)

                                                       If String.IsNullOrEmpty(newDescription) Then Exit Sub

                                                       r.InvoiceDescriptionL = newDescription

                                                   End Sub)

        qgRecords.Refresh()

    End Sub

    ''' <summary>
    ''' Same as the left-description update but for the right description and its text box.
    ''' </summary>
    Private Sub UpdateInvoiceDescRForAllRecords()
        On Error Resume Next

        _model.SelectionsViewModel.Records.ForEach(Sub(r)
                                                       Dim newDescription As String = Trim(txtInvoiceDescriptionR.Text)

                                                       If String.IsNullOrEmpty(newDescription) Then Exit Sub

                                                       r.InvoiceDescriptionR = newDescription

                                                   End Sub)

        qgRecords.Refresh()

    End Sub


#Region "Form Events"
    Private Sub frmEMInfo_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ' Both flags are set so setting up controls during load does not run filtering;
        ' ApplySorting below clears the ignore flag.
        _ignoreValidation = True
        _formLoading = True

        ClearDatesOnForm(Me)

        dtpDateFrom.Style = TELTANOREnumerations.TELTANORDatePickerStyle.DateTextBox
        dtpDateTo.Style = TELTANOREnumerations.TELTANORDatePickerStyle.DateTextBox
        dtpInvoiceDateL.Style = TELTANOREnumerations.TELTANORDatePickerStyle.DateTextBox
        dtpInvoiceDateR.Style = TELTANOREnumerations.TELTANORDatePickerStyle.DateTextBox

        ' From here on, any error moves on to the next statement, so one failing column setting
        ' does not stop the load.
        On Error Resume Next

        ' The frozen-column index is saved before UnlockColumnHeaders and written back after it,
        ' so the value in effect before unlocking is the one locked again below.
        Dim sortColumnIndex As Integer
        sortColumnIndex = __emMaintFrozenColumnHeaderIndex
        UnlockColumnHeaders()
        __emMaintFrozenColumnHeaderIndex = sortColumnIndex

        qgRecords.GlobalGLDSYSDistrict = objDistrict

        'CHANGE ACCOUNT STRING TO CURRENT DISTRICT NAME
        qgRecords.Columns(7).HeaderText = CurrentDistRecord.AcctTitle.Trim()

        ' Column 7 shows the district's account title, kept on one line in both header and cells.
        qgRecords.Columns(7).HeaderCell.Style.WrapMode = DataGridViewTriState.False
        qgRecords.Columns(7).DefaultCellStyle.WrapMode = DataGridViewTriState.False

        ' Header text of columns 0 and 8 to 13 is right-aligned.
        qgRecords.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        qgRecords.Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        qgRecords.Columns(9).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        qgRecords.Columns(10).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        qgRecords.Columns(11).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        qgRecords.Columns(12).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        qgRecords.Columns(13).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

        'LOAD THE SIZE AND LOCATION OF THE FORM
        SaveCustomSettings.LoadFormSettings(Me, 953, 623, "frmEMInfo")

        'Load grid column settings
        SaveCustomSettings.LoadGridSettings(qgRecords, True, True, True, "EMMAINTGRID")

        ' Static local, so headers are locked and the first sort applied only on the first Load of
        ' this instance.
        Static finalRun As Boolean

        ' This first ApplySorting call is also the first BindData, so the grid and dropdowns get
        ' their data here.
        If Not finalRun Then
            LockColumnHeaders(__emMaintFrozenColumnHeaderIndex)
            finalRun = True
        Else : Exit Sub
        End If


        'DEFAULT SORTS
        'Sort displayed records
        ApplySorting()

        ' Cleared only after the first sort and bind have run.
        _formLoading = False


    End Sub

    Private Sub frmEMInfo_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Starts the cursor in the From date, the first filter control.
        dtpDateFrom.DateTextBox.Focus()
    End Sub

    ''' <summary>
    ''' A new account field means a different set of values, so the value dropdown is rebound from
    ''' the model's list for that field.
    ''' </summary>
    Private Sub cmbAccountField_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAccountField.SelectedIndexChanged

        'Don't allow recursive calls
        If _ignoreValidation Then Exit Sub
        _ignoreValidation = True

        ' Static local per form instance; together with the ignore flag it keeps the rebinding
        ' below from re-entering this handler.
        Static busy As Boolean 'Busy flag

        'Skip if this is a recursive call
        If busy Then Exit Sub

        Try
            busy = True

            _model.SelectionsViewModel.SelectedAccountField = CStr(cmbAccountField.SelectedValue)
            ' Assigning this DataSource raises the value combo's selection events, which are
            ' skipped because the ignore flag is on.
            cmbFieldValue.DataSource = _model.SelectionsViewModel.AccountFieldValues

        Catch exFV As Exception

        Finally

            busy = False
            _ignoreValidation = False

        End Try

        ' Set after Finally, so the change counts even if the rebinding failed and the next close
        ' or validation re-filters.
        _isDirty = True

    End Sub

    ''' <summary>
    ''' Runs a filter pass when focus leaves any filter control that changed, skipping it while
    ''' events are suppressed, nothing changed or a pass from this handler is running.
    ''' </summary>
    Private Sub cmbPONo_Validated(sender As Object, e As EventArgs) Handles cmbReqNo.Validated, _
                                                                                  cmbVendor.Validated, _
                                                                                  cmbAccountClass.Validated, _
                                                                                  cmbAccountField.Validated, _
                                                                                  cmbPONo.Validated, _
                                                                                  cmbFieldValue.Validated, _
                                                                                  dtpDateTo.Validated, _
                                                                                  dtpDateFrom.Validated

        Static busy As Boolean

        If _ignoreValidation Then Exit Sub

        If Not _isDirty Then Exit Sub

        If busy Then Exit Sub
        busy = True

        Try
            ApplyFilterSelectionChanges()
        Catch ex As Exception
        Finally
            busy = False
        End Try

    End Sub

    Private Sub cmbDateRangeType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDateRangeType.SelectedIndexChanged

        If _ignoreValidation Then Exit Sub

        ' The flag keeps the pickers' ValueChanged events from filtering once per date; the single
        ' pass runs after it is cleared.
        _ignoreValidation = True

        Try
            ' Index 0 clears both dates; an index n of 1 or more takes From and To from
            ' DateRanges(n - 1), e.g. index 2 uses DateRanges(1).
            If cmbDateRangeType.SelectedIndex < 1 Then
                dtpDateFrom.ClearDate()
                dtpDateTo.ClearDate()
            End If
            If cmbDateRangeType.SelectedIndex >= 1 Then
                dtpDateFrom.Value = DateRanges(cmbDateRangeType.SelectedIndex - 1).Item1
                dtpDateTo.Value = DateRanges(cmbDateRangeType.SelectedIndex - 1).Item2
            End If
            _isDirty = True
        Catch exDateRange As Exception
        Finally
            _ignoreValidation = False
        End Try

        ' Runs one filter pass with both new dates now in place.
        ApplyFilterSelectionChanges()

        dtpDateFrom.DateTextBox.Focus()

    End Sub

    Private Sub cmbPONo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbReqNo.SelectedIndexChanged, _
                                                                                        cmbVendor.SelectedIndexChanged, _
                                                                                        cmbAccountClass.SelectedIndexChanged, _
                                                                                        cmbFieldValue.SelectedIndexChanged, _
                                                                                        cmbPONo.SelectedIndexChanged


        ' Only marks the filters as changed; filtering waits for the dropdown to close or the
        ' control to be validated, and changes made in code while suppressed are ignored.
        If Not _ignoreValidation Then _isDirty = True

    End Sub

    Private Sub cmbPONo_DropDownClosed(sender As Object, e As EventArgs) Handles cmbReqNo.DropDownClosed, _
                                                                                 cmbVendor.DropDownClosed, _
                                                                                 cmbAccountClass.DropDownClosed, _
                                                                                 cmbAccountField.DropDownClosed, _
                                                                                 cmbFieldValue.DropDownClosed, _
                                                                                 cmbPONo.DropDownClosed
        ' Closing a dropdown filters right away rather than waiting for focus to leave.
        If _ignoreValidation Then Exit Sub

        Try
            _isDirty = True

            ApplyFilterSelectionChanges()

        Catch exCombo As Exception
        End Try

    End Sub

    Private Sub dtpDateFrom_ValueChanged(sender As Object, e As EventArgs) Handles dtpDateFrom.ValueChanged, _
                                                                                   dtpDateTo.ValueChanged
        ' Each date change filters right away unless changes are being made in code with events
        ' suppressed.
        If _ignoreValidation Then Exit Sub

        Try
            _isDirty = True

            ApplyFilterSelectionChanges()

        Catch exDate As Exception
        End Try

    End Sub
    Private Sub mnuPrintGrid_Click(sender As Object, e As EventArgs) Handles mnuPrintGrid.Click, tsbPrintGrid.Click

        ' Prints the grid's contents, while the print-form command below prints the form itself.
        qgRecords.OutputGrid()

    End Sub

    Private Sub mnuClose_Click(sender As Object, e As EventArgs) Handles mnuClose.Click, tsbClose.Click

        Me.Close()

    End Sub
    Private Sub mnuPrint_Click(sender As Object, e As EventArgs) Handles mnuPrint.Click, tsbPrintForm.Click
        TELTANORSystem.TELTANORNetBase.TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub
    Private Sub tsmClearSearchResults_Click(sender As Object, e As EventArgs) Handles tsmClearSelection.Click, tsbClearSelection.Click

        ' Static local so a second click while clearing is still running is ignored.
        Static busy As Boolean

        If busy Then Exit Sub

        busy = True

        Try
            'Reset various items on the form and empty filters
            ClearFilters()

            'Apply the selection change
            ApplyFilterSelectionChanges()

            dtpDateFrom.DateTextBox.Focus() 'set the focus to date called "From" since this is the first set of filters

        Catch exClear As Exception

        Finally
            busy = False
        End Try

    End Sub

    Private Sub HandleDateTextChanged(sender As Object, e As EventArgs)

        ' Only marks the filters as changed; the filtering itself waits for validation or a value
        ' change.
        _isDirty = True

    End Sub

    Private Sub qgResults_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles qgRecords.MouseDown
        ' A right-click on a data cell moves the current row there first, so the context menu
        ' actions that read CurrentRow act on the clicked row.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim hti As DataGridView.HitTestInfo = qgRecords.HitTest(e.X, e.Y)
            If hti.Type = DataGridViewHitTestType.Cell AndAlso hti.RowIndex >= 0 Then
                Try
                    qgRecords.GoToRow(hti.RowIndex)
                Catch exGoTrm As Exception
                End Try
            End If
        End If
    End Sub

    Private Sub qgResults_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles qgRecords.MouseUp

        ' On right-button release, a data cell opens the row menu and a column header stores its
        ' index in selectedColumnIndex before opening the header menu.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim hti As DataGridView.HitTestInfo = qgRecords.HitTest(e.X, e.Y)
            If hti.Type = DataGridViewHitTestType.Cell AndAlso hti.RowIndex >= 0 Then
                cmsMain.Show(qgRecords, New Point(e.X, e.Y))
            ElseIf hti.Type = DataGridViewHitTestType.ColumnHeader Then
                selectedColumnIndex = hti.ColumnIndex
                cmsHeaderOptions.Show(qgRecords, New Point(e.X, e.Y))
            End If

        End If

    End Sub

    Private Sub DataGridViewDataErrorEventHandler(sender As Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs)

        ' Grid data errors are swallowed and the failed edit cancelled instead of raising an
        ' exception.
        e.ThrowException = False
        e.Cancel = True

    End Sub

    Private Sub csmPaymentHistory_Click(sender As Object, e As EventArgs) Handles csmPaymentHistory.Click
        Try
            ' Uses the current row's record for the PO number, line number as Int32, fiscal year
            ' and vendor; any error, such as no current row, is ignored.
            Dim payment As POAccountRecord = CType(qgRecords.CurrentRow.DataBoundItem, POAccountRecord)
            Dim POInfo = New frmPODetailView(payment.PONo, Convert.ToInt32(payment.LineNo), payment.FY, payment.VendorNo)
            POInfo.Show()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub csmPOQuickView_Click(sender As Object, e As EventArgs) Handles csmPOQuickView.Click
        Try

            ' Opens the quick view on the main form's input area using the current row's PO
            ' number, DiNo and fiscal year.
            Dim payment As POAccountRecord = CType(qgRecords.CurrentRow.DataBoundItem, POAccountRecord)
            CreatePOQuickView(EntryPoint._mainForm.inpMain, payment.PONo, payment.DiNo, payment.FY, "", "")
        Catch ex As Exception

        End Try

    End Sub

    Private Sub cmsMain_Opening(sender As Object, e As CancelEventArgs) Handles cmsMain.Opening
        Try
            ' Attachment access for the PO, RQ and PM modules is re-queried each time the menu
            ' opens and copied into both CurrentAttachmentInfo and the _ATTCH fields.
            With CurrentAttachmentInfo
                .HasPOAccess = AttachmentsManager.GetAttachmentAccessForModule("PO").HasAccess
                .HasREQAccess = AttachmentsManager.GetAttachmentAccessForModule("RQ").HasAccess
                .HasPMAccess = AttachmentsManager.GetAttachmentAccessForModule("PM").HasAccess
                _ATTCHPO = .HasPOAccess
                _ATTCHRQ = .HasREQAccess
                _ATTCHPM = .HasPMAccess
            End With
            ' The attachments item is enabled from CurrentAttachmentInfo.HasAttachmentsAccess,
            ' read after the three module flags are set.
            csmAttachments.Enabled = CurrentAttachmentInfo.HasAttachmentsAccess
        Catch ex As Exception

        End Try
    End Sub

#End Region
#End Region
End Class
