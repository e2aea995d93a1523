' A modal purchase-order lookup dialog. The user enters criteria on the embedded layout control
' and starts a search from the toolbar, the menu, or Enter in one of four range boxes. The layout
' control raises NotifyComplete, and its handler loads the results into _POData and binds them to
' qgPOResults, sorted when there is more than one record. Choosing a row reads its PO number and
' fiscal year, fetches the matching records through _POData.PurchaseOrder, raises ReturnData, and
' closes the dialog. Most failures are caught and ignored, so the UI stays open rather than
' throwing.
Imports TELTANORSystem.TELTANORNetBase

Public Class dlgPOLookup
    Public Event ReturnData()
#Region "Class Variables"
    Private Shared EXPANDED_HEIGHT As Integer = 467
    ''' <summary>
    ''' This evaluates to 190 (467 - 277). It relies on EXPANDED_HEIGHT being declared above it,
    ''' because shared initializers run in textual order.
    ''' </summary>
    Private Shared RETRACTED_HEIGHT As Integer = EXPANDED_HEIGHT - 277
    Private _CallerForm As System.Windows.Forms.Form
    ''' <summary>
    ''' Being Shared, this flag is one value for every instance of the dialog, not one per instance.
    ''' </summary>
    Private Shared _isSearching As Boolean
#End Region
#Region "Mainform Functions"
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Icon setup and clearing share one Try, so an icon failure also skips the initial clear,
        ' but the dialog is still constructed.
        Try
            SetUpMenuIcons()
            Call ClearForm(Me, EventArgs.Empty)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub SetUpMenuIcons()
        ' The icons are assigned one after another inside a single Try, so if one lookup throws,
        ' every assignment after it is skipped.
        Try
            Me.tsmSearch.Image = TELTANORGlobal.GetTELTANORIcon("icoQSSPERPAYQUERY24").ToBitmap
            Me.tsbSearch.Image = TELTANORGlobal.GetTELTANORIcon("icoQSSPERPAYQUERY24").ToBitmap
            Me.tsbSearch.ToolTipText = "Search [F3]"
            Me.tsmClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
            Me.tsbClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
            Me.tsmClearScreen.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap
            Me.tsbClearScreen.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap
            Me.tsmGridOutput.Image = TELTANORGlobal.GetTELTANORIcon("icoTABLE24").ToBitmap
            Me.tsbGridOutput.Image = TELTANORGlobal.GetTELTANORIcon("icoTABLE24").ToBitmap
            Me.tsbGridOutput.ToolTipText = "Grid Output - [Shift+F11]"
            Me.tsmReturnSelected.Image = TELTANORGlobal.GetTELTANORIcon("icoRETURN24").ToBitmap
            Me.tsbReturnSelected.Image = TELTANORGlobal.GetTELTANORIcon("icoRETURN24").ToBitmap
        Catch ex As Exception

        End Try
    End Sub
    Private Sub CloseMe()
        ' The result is Cancel even when a selection is returned, so callers should rely on the
        ' ReturnData event rather than DialogResult.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub ClearForm(ByVal sender As Object, ByVal e As EventArgs)
        Try
            'Clear form data - validation errors
            Call ClearError(sender, e)
            ' The search criteria and the result grid are cleared together, so stale results never
            ' sit beside empty criteria.
            Me.TeltanorPurchaseOrderLayout1.ClearControl()
            Me.qgPOResults.ClearGrid()
            Call DisplayStatus(String.Empty)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Clear form data - validation errors
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ClearError(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Call DisplayStatus(String.Empty)
        Catch ex As Exception
        End Try
    End Sub
    Public Sub DisplayDialog(ByVal sender As Object, ByVal e As EventArgs, ByVal multipleEmployeeMode As Boolean)
        Try

            ' A sender that is not a Form becomes Nothing here, and the dialog is then shown
            ' without an owner.
            Me.CallerForm = TryCast(sender, Form)
            If CallerForm IsNot Nothing Then
                ' ShowDialog blocks until the dialog closes, so the caller resumes only after any
                ' ReturnData has already been raised.
                Me.ShowDialog(CallerForm)
            Else
                Me.ShowDialog()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Property CallerForm() As Form
        Get
            Return Me._CallerForm
        End Get
        Set(ByVal value As Form)
            Me._CallerForm = value
        End Set
    End Property
    Public Shared Property IsSearching() As Boolean
        Get
            Return _isSearching
        End Get
        Private Set(ByVal value As Boolean)
            _isSearching = value
        End Set
    End Property
#End Region

#Region "Mainform Events"
    Private Sub dlgPOLookup_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        'Clear form data - validation errors
        Try
            Call ClearError(sender, e)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            Me.TeltanorPurchaseOrderLayout1.Focus()
        Catch ex As Exception
        End Try

    End Sub
    Private Sub dlgPOLookup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Any key pressed with Ctrl only clears the status text and never searches or closes.
        If e.Control Then
            Call DisplayStatus("")
        Else
            ' In WinForms, Keys.Enter and Keys.Return have the same value, so the second test
            ' repeats the first.
            If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Return Then
                Dim allTextBoxesOnSearchControl As ArrayList = modGlobal.getAllControlsOnContainer(Me.TeltanorPurchaseOrderLayout1, False)
                If allTextBoxesOnSearchControl IsNot Nothing Then
                    For Each ctrl As Control In allTextBoxesOnSearchControl
                        ' This is an exact type match, so controls derived from TELTANORTextBox
                        ' are skipped.
                        If ctrl.GetType Is GetType(TELTANORSystem.GUI.Controls.TELTANORTextBox) Then
                            Dim txtBox As TELTANORSystem.GUI.Controls.TELTANORTextBox = TryCast(ctrl, TELTANORSystem.GUI.Controls.TELTANORTextBox)
                            ' A search starts only from a focused, non-blank range box. For
                            ' example, "1234" in a focused txtPOFrom triggers a search, while an
                            ' empty one lets the loop continue and nothing happens.
                            If (txtBox.Name = "txtPOFrom" Or txtBox.Name = "txtPOTo" Or txtBox.Name = "txtReqFrom" Or txtBox.Name = "txtReqTo") _
                                    AndAlso Not (txtBox.Text.Trim = "") AndAlso txtBox.Focused Then
                                ' The form is disabled while the search call runs so repeated key
                                ' presses cannot start overlapping searches.
                                Me.Enabled = False
                                Call LoadSearch()
                                Me.Enabled = True
                                ' Leaving the loop here ensures one Enter produces at most one
                                ' search.
                                Exit Sub
                            End If
                        End If
                    Next
                End If
            ElseIf e.KeyCode = Keys.Escape Then
                CloseMe()
            End If
        End If
    End Sub
#End Region
#Region "Display Functions"
    'displays status messages on form
    Public Sub DisplayStatus(ByVal msg As String)
        Me.tslStatus.Text = msg
    End Sub
#End Region
#Region "Search Functions"
    ''' <summary>
    ''' This only starts the search. Results arrive later through ucPurchaseOrders_NotifyComplete,
    ''' which clears the "Starting search..." status.
    ''' </summary>
    Private Sub LoadSearch()
        Try
            Call DisplayStatus("Starting search...")
            Me.TeltanorPurchaseOrderLayout1.CallThisToGetRecords(Me.TeltanorPurchaseOrderLayout1, TELTANORSystem.GUI.Libraries.POReqLookup.Enumerations.LOOKUP_MODE.Normal)
        Catch ex As Exception

        End Try
    End Sub
#End Region
#Region "Post Process Handling"
    Private Sub CheckResultsForAutoOpen()
        ' With exactly one row, that row is selected and returned automatically, just as if the
        ' user had chosen it.
        If Me.qgPOResults.RowCount = 1 Then
            Me.qgPOResults.Rows(0).Selected = True
            Me.tsmReturnSelected.PerformClick()
        End If
    End Sub
#End Region
#Region " Menu Events"

    Private Sub tsmSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSearch.Click, tsmSearch.Click
        Call LoadSearch()
    End Sub


    Private Sub tsmClearScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmClearScreen.Click, tsbClearScreen.Click

        Call ClearForm(sender, e)

    End Sub

    Private Sub tsmGridOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmGridOutput.Click, tsbGridOutput.Click
        Me.qgPOResults.OutputGrid()
    End Sub

#End Region
    Private Sub ucPurchaseOrders_NotifyComplete(ByVal sender As Object, ByVal e As EventArgs) Handles TeltanorPurchaseOrderLayout1.NotifyComplete
        'PO info retrieved now add to grid
        _POSearchResults = TELTANORSystem.GUI.Libraries.POReqLookup.QSSPOReqLookup.ReturnDataAsArray
        'add the po record to the grid control
        _POData.AddPOToGrid()

        ' With zero records the grid and the "Starting search..." status are left unchanged. With
        ' one record, sorting is skipped and the row is auto-returned. With two or more, the set
        ' is sorted first.
        If _POData.RecordCount > 0 Then
            Dim sort As Boolean = _POData.RecordCount > 1
            Dim poInfoSet As DataSet = _POData.POInfoAsDataset
            If sort Then
                Try
                    ' A sort failure is ignored and the data is bound unsorted.
                    Call modGlobal.SortDataSetTable(poInfoSet, 0)
                Catch ex As Exception

                End Try
            End If
            Me._POBindingSource.DataSource = poInfoSet
            ' The DataMember must match the table name inside POInfoAsDataset, or the grid will
            ' not bind any rows.
            Me._POBindingSource.DataMember = "Table1"
            Me.qgPOResults.DataSource = Me._POBindingSource
            'Check to see if there is only one then auto open the record
            Call CheckResultsForAutoOpen()
            Call DisplayStatus("")
        End If
    End Sub

    Private Sub tsmReturnSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmReturnSelected.Click, tsbReturnSelected.Click
        ' pass back PO info.
        GetPaymentRecords()
        If _POData IsNot Nothing Then
            RaiseEvent ReturnData()
        End If
        CloseMe()
    End Sub

    Private Sub tsmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmClose.Click, tsbClose.Click
        CloseMe()
    End Sub

    Private Sub grdResults_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgPOResults.CellDoubleClick
        ' Header cells report index -1, so double-clicks on row or column headers are ignored.
        If Not e.ColumnIndex = -1 AndAlso Not e.RowIndex = -1 Then
            If Not Me.qgPOResults.CurrentRow Is Nothing Then
                Me.tsmReturnSelected_Click(Me, EventArgs.Empty)
            End If
        End If
    End Sub

#Region "RecordSelectRoutines"
    Function GetPaymentRecords() As String()

        ' The wait form is shown but not hidden here.
        frmWait.WaitMessage = "Retrieving Purchase Order Records..."
        Try
            If Not frmWait.Visible Then
                frmWait.Show()
            End If
        Catch ex As Exception

        End Try

        Dim districtNo As String = TELTANORClass.UserDiNo
        ' FY starts as the user's year and is passed ByRef below. When the grid has a current row
        ' it is replaced by that row's fiscal year; otherwise it stays and TNXNO is "".
        Dim FY As String = TELTANORClass.UserYear
        Dim TNXNO As String = GetCurrentTNXNumber(True, FY)

        Dim result As String() = Nothing
        'Run the DA program to get the data
        result = _POData.PurchaseOrder(EntryPoint._MySocketProxy, districtNo, FY, TNXNO, "")
        If result Is Nothing Then
            result = _POData.PurchaseOrder(EntryPoint._MySocketProxy, districtNo, FY, TNXNO, "Y")
        End If
        'Pick up errors if they exist.
        If result IsNot Nothing Then
            ' A non-Nothing result is treated as messages, which are joined with spaces and shown
            ' in the main form's status bar.
            EntryPoint._mainForm.DisplayStatus(Join(result, " "), "", False, False)
            Return Nothing
        Else
            Return result
        End If
    End Function
    ''' <summary>
    ''' For a current row with PO number 4567, this returns "4567" when NumberOnly is True and "PO
    ''' #4567" otherwise. With no current row it returns "" and leaves FY untouched.
    ''' </summary>
    Function GetCurrentTNXNumber(Optional ByVal NumberOnly As Boolean = False, Optional ByRef FY As String = "") As String
        With Me.qgPOResults
            If .CurrentRow Is Nothing Then Return ""
            If .CurrentRow.Index = -1 Then Return ""
            ' Cells are located by column name, so renaming colFiscalYear or colPONumber in the
            ' grid breaks this lookup.
            FY = .GetCellValue(Me.qgPOResults.Columns("colFiscalYear").Index, Me.qgPOResults.CurrentRow.Index).ToString
            If NumberOnly Then
                Return .GetCellValue(Me.qgPOResults.Columns("colPONumber").Index, Me.qgPOResults.CurrentRow.Index).ToString
            Else
                Return "PO #" & .GetCellValue(Me.qgPOResults.Columns("colPONumber").Index, Me.qgPOResults.CurrentRow.Index).ToString
            End If
        End With
    End Function
#End Region
End Class
