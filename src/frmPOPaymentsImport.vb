' Imports PO payment lines from a file into a grid, has the accounts-payable web API check them,
' and then posts the lines that passed. Import reads the grid's import buffer into a new
' DataTable. Verify sends every row with ValidateOnly set and rebuilds the table from the per-row
' results, checking and marking the rows that validated and enabling Save when any did. Save sends
' only the checked rows marked validated, with ValidateOnly cleared, then rebuilds the table from
' the posting results and disables Save again. At each step _RecordData_DataSet is replaced and
' rebound to grdMain through _RecordsBindingSource under the table name "Table1", so the column
' names built in ImportFile and SetupDataSetForDetailRecords must match the DataPropertyName
' values set in FormatMainGrid. The batch number and description are read from the form for every
' request, and all batch checks are skipped when the batch environment fetched in the constructor
' has no batching.
Imports QSSNETBase.UserControls
Imports CybeLia.GlobalServerCalls
Imports System.Data.SqlClient
Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORNetRestClients
Imports TELTANORNetRestClients.DTO.Finance.AccountsPayable
Imports TELTANORNetRestClients.Extensions

Public Class frmPOPaymentsImport

    Public Delegate Sub AttachmentAddedEventHandler()
    Public Event AttachmentAdded As AttachmentAddedEventHandler
    ''' <summary>
    ''' Stays Nothing until the Load handler creates it. That is why the Mode setter wraps its use
    ''' in a Try, and why UpdateProgressBar can only run after Load.
    ''' </summary>
    Private _SSManager As TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager
                    'handles the status messages across the entire form

    Private _InitialLoad As Boolean = False
    ''' <summary>
    ''' Backing field for Mode. The Load handler reads it through Mode when it first sets up the
    ''' status strips, before anything in this class assigns it.
    ''' </summary>
    Private _Mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE

    ''' <summary>
    ''' Setting Mode reconfigures the status strips for the new mode and then refreshes the Save
    ''' controls. Getting it only returns the field.
    ''' </summary>
    Public Property Mode() As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
        Get
            Return Me._Mode
        End Get
        Set(ByVal modeNew As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE)
            Me._Mode = modeNew
            ' Before Load, _SSManager is Nothing, so the call below throws and the empty Catch
            ' swallows it. A Mode set that early changes only the field, and the Load handler
            ' later applies it to the strips.
            Try
                _SSManager.SetUpStatusStrips(True, True, True, True, False, True, True, True, True, ConstantsAndStructures.TELTANOREnumerations.TELTANORStatusStripMode.Standard, Mode)
            Catch ex As Exception
            End Try
            'If we are setting the FIRST Mode, let the form load function handle it.
            If Me._InitialLoad = True Then Exit Property
            ' EnableDisableFields looks only at _CanSaveRecords, so a mode change never enables or
            ' disables Save by itself. It only re-applies the current state.
            Me.EnableDisableFields()
        End Set
    End Property

    ''' <summary>
    ''' Held per instance of this form, and set by that instance's constructor.
    ''' </summary>
    Private _currBatchEnvironment As BatchEnvironment
    Private _IsProcessing As Boolean = False
    ''' <summary>
    ''' Holds one table, always reached as "Table1". ImportFile and SetupDataSetForDetailRecords
    ''' each replace the whole DataSet rather than editing it. Because of this, whoever replaces it
    ''' must rebind _RecordsBindingSource, or the grid keeps showing the previous DataSet.
    ''' </summary>
    Private _RecordData_DataSet As System.Data.DataSet = New System.Data.DataSet()
    ''' <summary>
    ''' True once a Verify or file upload returns at least one validated entry. A failed request or
    ''' a completed Save sets it back to False. EnableDisableFields copies it into the Enabled state
    ''' of mnuSave and tsbSave.
    ''' </summary>
    Private _CanSaveRecords As Boolean = False
    ''' <summary>
    ''' Set only while tsbSave_Click runs SaveData, so a second Save click in that time does
    ''' nothing.
    ''' </summary>
    Private _SavedClicked As Boolean = False

    ''' <summary>
    ''' Grid column positions in the order FormatMainGrid adds them, from Checkbox at 0 to
    ''' SeparateCheck at 15. CAddressNumber also serves as the import column count in
    ''' FormatMainGrid.
    ''' </summary>
    Private Const CCheckbox = 0
    Private Const CStatus = 1
    Private Const CPONumber = 2
    Private Const CAcctLine = 3
    Private Const CPaymentType = 4
    Private Const CInvoiceDate = 5
    Private Const CInvoiceDesc = 6
    Private Const CPaymentDueDate = 7
    Private Const CPaymentAmount = 8
    Private Const CLiquidateAmount = 9
    Private Const CUseTax = 10
    Private Const CFlag1099 = 11
    Private Const CDiscountFlag = 12
    Private Const CDiscountPercent = 13
    Private Const CAddressNumber = 14
    Private Const CSeparateCheck = 15
    Private Const CValidated = 15

    ''' <summary>
    ''' Loads the icon and fetches the batch environment once per form instance, before Load runs.
    ''' The Load handler then decides whether the form can stay open.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = GetTELTANORIcon("icoGLAPPLICATION24")

        Try
            ' Uses the first element of the returned list. An empty list, a failed server call or
            ' any other exception lands in the Catch.
            _currBatchEnvironment = GetBatchEnvironments(EntryPoint._MySocketProxy, New GlobalServerCalls.GetBatchEnvironmentParms(UserDiNo, UserYear, False))(0)
        Catch ex As Exception
            ' Nothing here makes the Load handler show a message and close the form. Every later
            ' batch check dereferences this field, so the form must not stay open with it unset.
            _currBatchEnvironment = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Undoes the key-up handlers that the Load handler attached, so each attach is paired with a
    ''' detach. A failure is ignored because the form is already closed.
    ''' </summary>
    Private Sub frmPOPaymentsImport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            modGlobal.RemoveHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. The status strip manager must exist before the strips are set up.
    ''' FormatMainGrid builds the columns that later bindings refer to by DataPropertyName. The
    ''' batch environment is checked before the two batch methods below, because both read its
    ''' BatchType.
    ''' </summary>
    Private Sub frmPOPaymentsImport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Call SetupIcons()
        Call SetupFormTitle()

        ' From here on _SSManager is set, so later Mode changes reach the status strips instead of
        ' the empty Catch in the setter.
        Me._SSManager = New TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager(Me)
        Me._SSManager.SetUpStatusStrips(True, True, True, True, False, True, True, True, True, ConstantsAndStructures.TELTANOREnumerations.TELTANORStatusStripMode.Standard, Me.Mode)

        LoadSettings()
        EnableDisableFields()
        FormatMainGrid()
        ' The constructor leaves this Nothing when the batch environment could not be fetched.
        ' Closing here keeps every later handler from dereferencing it.
        If _currBatchEnvironment Is Nothing Then
            MsgBox("The batch environment could not be loaded.")
            ' Posts Close to the message queue, so the form closes after the Load handler has
            ' returned instead of during it. Exit Sub then skips the batch setup that would
            ' dereference the missing environment.
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
            Exit Sub
        End If
        ' Fills the batch combo first, then shows or hides it according to the batch type.
        PopulateBatchesDropDown()
        EnforceBatchEnvironment()

        Try
            ' Attached only after the form is fully set up. FormClosed removes the same handlers,
            ' and any failure here leaves the form usable without them.
            modGlobal.AddHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' FormClosing runs before FormClosed, so the form size and grid layout are saved while the
    ''' grid still exists.
    ''' </summary>
    Private Sub frmPOPaymentsImport_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        SaveSettings()
    End Sub

    ''' <summary>
    ''' Refreshes the open batch list through GetAllOpenBatches, then rebuilds the combo from it.
    ''' The text already typed in the combo is not checked here.
    ''' </summary>
    Private Sub qcbBatchRefresh_Click(sender As Object, e As EventArgs) Handles qcbBatchRefresh.Click
        GetAllOpenBatches()
        PopulateBatchesDropDown()
    End Sub

    ''' <summary>
    ''' Bound to both the toolbar button and the menu item. The guard means one Save can be running
    ''' at a time.
    ''' </summary>
    Private Sub tsbSave_Click(sender As Object, e As EventArgs) Handles tsbSave.Click, mnuSave.Click
        ' Stops a second Save from starting while the first is still running, for instance while
        ' ValidData's message box is pumping messages. The flag is cleared even when SaveData
        ' throws, because the catch reports the exception.
        If Not _SavedClicked Then
            Try
                _SavedClicked = True
                SaveData()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            _SavedClicked = False
        End If
    End Sub

    ''' <summary>
    ''' Handles both the menu item and the toolbar button, and prints the whole form through
    ''' PrintForm.
    ''' </summary>
    Private Sub PrintScreenMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintScreenMenuItem.Click, tsbPrintScreen.Click
        PrintForm(Me)
    End Sub

    ''' <summary>
    ''' Handles both the menu item and the toolbar button, and hands the grid's current contents to
    ''' the grid's own output routine.
    ''' </summary>
    Private Sub tsmGridOutput_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmGridOutput.Click, tsbGridOutput.Click
        grdMain.OutputGrid()
    End Sub

    ''' <summary>
    ''' Checks the same batch and description preconditions as VerifyData before any file is chosen,
    ''' so the user learns of a missing batch before picking a file.
    ''' </summary>
    Private Sub tsmImport_Click(sender As Object, e As EventArgs) Handles tsbImport.Click, mnuImport.Click
        Dim intBatch As Integer = 0

        ' With NoBatching, no batch is needed, and the requests later send batch number 0.
        If _currBatchEnvironment.BatchType <> BatchEnvironment.BatchTypes.NoBatching Then
            Try
                ' The batch number is the first four characters of the combo text, so text
                ' starting "0012" gives 12. Text shorter than four characters or not numeric
                ' throws, and the empty Catch leaves 0.
                intBatch = Convert.ToInt32(qcbBatchNumber.Text.Substring(0, 4))
            Catch ex As Exception
            End Try

            ' Zero covers both a failed parse and a batch written as "0000". Either way the import
            ' does not start.
            If intBatch = 0 Then
                MessageBox.Show("A batch must be selected.", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                Exit Sub
            End If
        End If

        ' A description of only spaces counts as missing. It is not used by ImportFile itself, but
        ' the later Verify and Save requests send it.
        If String.IsNullOrWhiteSpace(qtbDescription.Text.ToString()) Then
            MessageBox.Show("A description must be entered.", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
            Exit Sub
        End If

        ' Runs only after both checks pass. ImportFile does its own cursor, status and Save-button
        ' handling.
        ImportFile()
    End Sub

    Private Sub tsbVerify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbVerify.Click, tsmVerify.Click
        ' The inner Try keeps a status display failure from stopping verification. The outer
        ' Finally always restores the cursor, and any exception from VerifyData is reported.
        Try
            Try
                Me.Cursor = Cursors.WaitCursor
                DisplayStatus("Verifying ...")
            Catch ex As Exception
            End Try

            VerifyData()

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Sends every row of "Table1" to the API with ValidateOnly set, whether it is checked or not,
    ''' then rebuilds the grid from the per-row results. It returns True when the request succeeds,
    ''' even if some rows failed validation. It returns False when a precondition or the request
    ''' fails. A row whose PO number, account line, amounts or address number cannot be converted
    ''' throws out of this method before any request is sent.
    ''' </summary>
    Private Function VerifyData() As Boolean
        Dim BatchNo As Integer = 0

        ' Same preconditions as the Import handler. They are checked again because the user can
        ' change the batch or description between Import and Verify.
        If _currBatchEnvironment.BatchType <> BatchEnvironment.BatchTypes.NoBatching Then
            Try
                BatchNo = Convert.ToInt32(qcbBatchNumber.Text.Substring(0, 4))
            Catch ex As Exception
            End Try

            If BatchNo = 0 Then
                MessageBox.Show("A batch must be selected.", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                Return False
            End If
        End If

        If String.IsNullOrWhiteSpace(qtbDescription.Text.ToString()) Then
            MessageBox.Show("A description must be entered.", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
            Return False
        End If

        'Set up records for save
        Dim tmpPoPaymentImportEntries As List(Of POPaymentImportDataDto) = New List(Of POPaymentImportDataDto)

        ' Reads "Table1" by name, which is the default name the DataSet gave the single unnamed
        ' table added to it. If the DataSet is Nothing, this throws, and the Verify handler
        ' reports it.
        For Each Row As Data.DataRow In _RecordData_DataSet.Tables("Table1").Rows
            Dim tmpcheckbox As String = Row("gCheckbox").ToString()
            Dim tmpValidated As String = Row("gValidated").ToString()

            Dim tmpPoPaymentImportEntry As New POPaymentImportDataDto
            With tmpPoPaymentImportEntry
                ' gPONumber is a Decimal column, so a value stored as 1234 comes back as the text
                ' "1234" and converts cleanly. A null cell gives empty text, which throws.
                .PoNo = Convert.ToInt32(Row("gPONumber").ToString())
                ' Account lines keep their decimal form. The text round-trips through the current
                ' culture both ways.
                .AcctLine = Convert.ToDecimal(Row("gAcctLine").ToString())
                .PaymentType = Row("gPaymentType").ToString()

                ' Empty invoice date not accepted
                Try
                    ' The date columns hold text. Empty or unparseable text, such as a cell left
                    ' blank on import, makes Convert.ToDateTime throw, and the Catch sets the
                    ' property to Nothing instead of failing the whole Verify.
                    .InvoiceDate = Convert.ToDateTime(Row("gInvoiceDate").ToString())
                Catch ex As Exception
                    .InvoiceDate = Nothing
                End Try

                .InvDescription = Row("gInvoiceDesc").ToString()

                ' PaymentDueDate default to current date
                Try
                    ' Same handling as the invoice date. Text that does not parse as a date gives
                    ' Nothing here rather than an exception.
                    .PaymentDueDate = Convert.ToDateTime(Row("gPaymentDueDate").ToString())
                Catch ex As Exception
                    .PaymentDueDate = Nothing
                End Try

                ' Import stores blank amounts as 0, so this normally receives a number. The value
                ' is formatted and parsed with the same culture, so the decimal comes back
                ' unchanged.
                .PaymentAmt = Convert.ToDecimal(Row("gPaymentAmount").ToString())
                .LiquidateAmt = Convert.ToDecimal(Row("gLiquidateAmount").ToString())
                .UseTaxFlag = Row("gUseTax").ToString()
                .Flag1099 = Row("gFlag1099").ToString()
                .DiscountFlag = Row("gDiscountFlag").ToString()

                Try
                    ' The only numeric field with its own Try. A null or unparseable discount
                    ' percent becomes Nothing instead of stopping the Verify.
                    .DiscountPct = Convert.ToDecimal(Row("gDiscountPercent").ToString())
                Catch ex As Exception
                    .DiscountPct = Nothing
                End Try

                ' Import stores the address number through CInt, so the text is a whole number
                ' such as "3". Fractional or empty text throws here.
                .AddressNo = Convert.ToInt32(Row("gAddressNumber").ToString())
                .SeparateCheckFlag = Row("gSeparateCheck").ToString()

            End With
            tmpPoPaymentImportEntries.Add(tmpPoPaymentImportEntry)
        Next


        ' batch number and desc
        Dim tmpPoPaymentImportRequest As POPaymentImportRequestDto = New POPaymentImportRequestDto
        With tmpPoPaymentImportRequest
            ' UserDiNo and UserYear come from the shared user globals. The year passes through
            ' GetFullYear before conversion. Save and file upload build these two fields the same
            ' way.
            .DiNo = Convert.ToInt32(TELTANORClass.UserDiNo)
            .YrNo = Convert.ToInt32(GetFullYear(UserYear))

            If _currBatchEnvironment.BatchType = BatchEnvironment.BatchTypes.NoBatching Then
                .BatchNo = 0
            Else
                ' The check at the top already parsed this same text into a non-zero number, so
                ' this parse gives the same value.
                .BatchNo = Convert.ToInt32(qcbBatchNumber.Text.Substring(0, 4))
            End If

            .Description = qtbDescription.Text
            ' Asks the API only to check the rows. Save sends the same request type to the same
            ' endpoint with this flag cleared.
            .ValidateOnly = True

            .PoPaymentImportEntries = tmpPoPaymentImportEntries

        End With


        ' store the records
        Dim tmppoPaymentImportResult As POPaymentImportResultDto
        Dim tmpErrMsg As String
        ' Shows the status text and pumps messages so it paints before the blocking web call
        ' below.
        SetFormDisplayStatus(Me, "Verifying Records")
        tmpErrMsg = ""
        tmppoPaymentImportResult = Nothing
        ' On success the call fills tmppoPaymentImportResult. On failure, tmpErrMsg carries the
        ' text shown in the status strip. Both are reset first so nothing from an earlier call is
        ' read.
        If New WebApiSyncCalls(Of POPaymentImportResultDto)().UpDateSingleRecord(Of POPaymentImportRequestDto)("/accountspayable/POPaymentImport", tmppoPaymentImportResult, tmpErrMsg, tmpPoPaymentImportRequest) Then

            ' With 10 records processed and 2 errors, the status reads "10 records were verified
            ' with 2 errors."
            SetFormDisplayStatus(Me, String.Format("{0} records were verified with {1} errors.", tmppoPaymentImportResult.TotalRecordsProcessed, tmppoPaymentImportResult.TotalErrors))

            ' Send result to set up table and load grid
            SetupDataSetForDetailRecords(tmppoPaymentImportResult, False)
            ' SetupDataSetForDetailRecords has just replaced _RecordData_DataSet. Without this
            ' rebinding the grid would still show the DataSet it replaced.
            Me._RecordsBindingSource.DataSource = Me._RecordData_DataSet
            Me._RecordsBindingSource.DataMember = "Table1"
            grdMain.DataSource = Me._RecordsBindingSource
            grdMain.ReadOnly = True

            ' Applies the _CanSaveRecords value left by the rebuild, so Save turns on only when at
            ' least one row validated.
            EnableDisableFields()

            Return True

        Else
            ' there was an error, return to view
            _CanSaveRecords = False
            ' The grid is emptied on failure. Because the DataSet is left as it was, a later
            ' Verify or Save still reads the previous rows.
            grdMain.DataSource = Nothing
            grdMain.ClearGrid()
            grdMain.ReadOnly = True
            SetFormDisplayStatus(Me, tmpErrMsg)
            EnableDisableFields()

            ' The error text is already in the status strip, so the caller gets only False.
            Return False
        End If

    End Function

    ''' <summary>
    ''' Handles both the toolbar button and the menu item. FormClosing still saves the settings.
    ''' </summary>
    Private Sub tsmClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbClose.Click, mnuClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills the batch combo from the form's batch environment and the user's year, with a flag
    ''' taken from the user's security record, then sets its drop-down width.
    ''' </summary>
    Private Sub PopulateBatchesDropDown()
        modGlobal.PopulateBatchesDropDown(qcbBatchNumber, _currBatchEnvironment, UserYear, UserSecurityManager.USERSEC_POPYMT.CanUse9xxx, "")
        modGlobal.SetDroppedWidth(qcbBatchNumber, True)
    End Sub

    ''' <summary>
    ''' With NoBatching, only the label shows and the combo and refresh button are hidden. In every
    ''' other batch type, the label is hidden and the combo and refresh button show. This matches
    ''' the batch checks in Import, Verify and Save, which are skipped in the same case.
    ''' </summary>
    Private Sub EnforceBatchEnvironment()
        lblBatchEnvironment.Visible = _currBatchEnvironment.BatchType = BatchEnvironment.BatchTypes.NoBatching
        qcbBatchNumber.Visible = _currBatchEnvironment.BatchType <> BatchEnvironment.BatchTypes.NoBatching
        qcbBatchRefresh.Visible = _currBatchEnvironment.BatchType <> BatchEnvironment.BatchTypes.NoBatching
    End Sub

    ''' <summary>
    ''' Builds every grid column and pairs each importable column with an import definition at a
    ''' running index. The grid's file import then knows which fields to read. Each DataPropertyName
    ''' must match a column name in the DataTables built by ImportFile and
    ''' SetupDataSetForDetailRecords, or the column shows nothing.
    ''' </summary>
    Private Sub FormatMainGrid()
        Dim tmpColumn As Int32 = 0

        With grdMain
            'set some standard columns and properties
            .FileSaveLocation = .GetDefaultFileSaveLocation
            .ImportAppendData = False
            .ImportBypassRowsWithDuplicateData = True
            ' 14 is the number of import definitions below, indices 0 to 13 from PONumber to
            ' SeparateCheck. ImportFile loops over exactly this many columns.
            .ImportColumns = CAddressNumber
            ' Starts the file import in the folder of the last import. ImportFile stores the
            ' folder back into modGlobal._POImportFolder after each import.
            .ImportFileLocation = modGlobal._POImportFolder
            .ImportProcessEveryAcctLine = True
            .ImportRemoveHeader = False

            ' The columns shown are only the ones added here, even though the DataTables carry the
            ' same set of names.
            .AutoGenerateColumns = False
            .AutoTabInReadOnlyCell = True
            .GridFont = New Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
            .HeaderFont = New Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
            .Editable = True
            .ReadOnly = False
            .AllowUserToOrderColumns = True
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing


            ' The checkbox column is added first so it sits at index 0 and can be named through
            ' Columns(0). It is bound to gCheckbox, a String column holding "True" or "False".
            Dim mColumn As New DataGridViewCheckBoxColumn
            .Columns.Add(mColumn)

            .Columns(0).Name = "Checkbox"
            .Columns(0).HeaderText = ""
            .Columns("Checkbox").Width = 25
            .Columns("Checkbox").ReadOnly = False
            .Columns("Checkbox").Visible = True
            .Columns("Checkbox").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Checkbox").DataPropertyName = "gCheckbox"     'data binding name

            .Columns.Add("Status", "Status")
            .Columns("Status").HeaderText = "Status"
            .Columns("Status").Width = 200
            .Columns("Status").ReadOnly = True
            .Columns("Status").Visible = True
            .Columns("Status").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("Status").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Status").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Status").DataPropertyName = "gStatus"     'data binding name

            .Columns.Add("PONumber", "PONumber")
            .Columns("PONumber").HeaderText = "PO Number"
            .Columns("PONumber").Width = 90
            .Columns("PONumber").ReadOnly = True
            .Columns("PONumber").Visible = True
            .Columns("PONumber").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("PONumber").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("PONumber").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("PONumber").DataPropertyName = "gPONumber"     'data binding name
            ' Import definitions use their own index, starting at 0 here and incremented before
            ' each later definition. The ImportColumnDataName values must stay identical to the
            ' Case labels in ImportFile, and the empty-row check there relies on this order.
            tmpColumn = 0
            .ImportColumnDataName(tmpColumn) = "PONumber"  'Will be the field in the database
            .ImportColumnDefaultValue(tmpColumn) = ""
            .ImportColumnFormat(tmpColumn) = ""
            .ImportColumnHeader(tmpColumn) = "PO Number"
            .ImportColumnInvisible(tmpColumn) = False
            ' Import limits are passed to the grid column by column. Here the PO number allows up
            ' to six characters and is marked required, and account lines, payment types and
            ' address numbers get their own lengths below.
            .ImportColumnMaxLen(tmpColumn) = 6
            .ImportColumnMinLen(tmpColumn) = 0
            .ImportColumnMaxVal(tmpColumn) = 0
            .ImportColumnMinVal(tmpColumn) = 0
            .ImportColumnNoDuplicates(tmpColumn) = False
            .ImportColumnRequired(tmpColumn) = True
            .ImportColumnStripAcct(tmpColumn) = False
            ' The PO number is imported as a number. ImportFile still keeps only IsNumeric text,
            ' converting it with CInt.
            .ImportColumnType(tmpColumn) = TELTANORGridNET.ColumnImportType.NumberImport

            .Columns.Add("AcctLine", "AcctLine")
            .Columns("AcctLine").HeaderText = "Acct Line"
            .Columns("AcctLine").Width = 90
            .Columns("AcctLine").ReadOnly = True
            .Columns("AcctLine").Visible = True
            .Columns("AcctLine").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("AcctLine").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("AcctLine").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("AcctLine").DataPropertyName = "gAcctLine"     'data binding name
            tmpColumn += 1
            .ImportColumnDataName(tmpColumn) = "AcctLine"  'Will be the field in the database
            .ImportColumnDefaultValue(tmpColumn) = ""
            .ImportColumnFormat(tmpColumn) = ""
            .ImportColumnHeader(tmpColumn) = "Acct Line"
            .ImportColumnInvisible(tmpColumn) = False
            .ImportColumnMaxLen(tmpColumn) = 4
            .ImportColumnMinLen(tmpColumn) = 0
            .ImportColumnMaxVal(tmpColumn) = 0
            .ImportColumnMinVal(tmpColumn) = 0
            .ImportColumnNoDuplicates(tmpColumn) = False
            .ImportColumnRequired(tmpColumn) = True


            .Columns.Add("PaymentType", "PaymentType")
            .Columns("PaymentType").HeaderText = "Payment Type"
            .Columns("PaymentType").Width = 90
            .Columns("PaymentType").ReadOnly = True
            .Columns("PaymentType").Visible = True
            .Columns("PaymentType").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("PaymentType").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("PaymentType").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("PaymentType").DataPropertyName = "gPaymentType"     'data binding name
            tmpColumn += 1
            .ImportColumnDataName(tmpColumn) = "PaymentType"  'Will be the field in the database
            .ImportColumnDefaultValue(tmpColumn) = ""
            .ImportColumnFormat(tmpColumn) = ""
            .ImportColumnHeader(tmpColumn) = "Payment Type"
            .ImportColumnInvisible(tmpColumn) = False
            .ImportColumnMaxLen(tmpColumn) = 1
            .ImportColumnMinLen(tmpColumn) = 0
            .ImportColumnMaxVal(tmpColumn) = 0
            .ImportColumnMinVal(tmpColumn) = 0
            .ImportColumnNoDuplicates(tmpColumn) = False
            .ImportColumnRequired(tmpColumn) = True


            .Columns.Add("InvoiceDate", "InvoiceDate")
            .Columns("InvoiceDate").HeaderText = "Invoice Date"
            .Columns("InvoiceDate").Width = 100
            .Columns("InvoiceDate").ReadOnly = True
            .Columns("InvoiceDate").Visible = True
            .Columns("InvoiceDate").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("InvoiceDate").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("InvoiceDate").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("InvoiceDate").DataPropertyName = "gInvoiceDate"     'data binding name
            tmpColumn += 1
            .ImportColumnDataName(tmpColumn) = "InvoiceDate"  'Will be the field in the database
            .ImportColumnDefaultValue(tmpColumn) = ""
            .ImportColumnFormat(tmpColumn) = ""
            .ImportColumnHeader(tmpColumn) = "Invoice Date"
            .ImportColumnInvisible(tmpColumn) = False
            .ImportColumnMaxLen(tmpColumn) = 0
            .ImportColumnMinLen(tmpColumn) = 0
            .ImportColumnMaxVal(tmpColumn) = 0
            .ImportColumnMinVal(tmpColumn) = 0
            .ImportColumnNoDuplicates(tmpColumn) = False
            ' Dates are imported as text so that ImportFile can accept either a date string or
            ' numeric text, which it converts with getDateFromCCYYMMDDString.
            .ImportColumnType(tmpColumn) = TELTANORGridNET.ColumnImportType.TextImport

            .Columns.Add("InvoiceDesc", "InvoiceDesc")
            .Columns("InvoiceDesc").HeaderText = "Invoice Description"
            .Columns("InvoiceDesc").Width = 200
            .Columns("InvoiceDesc").ReadOnly = True
            .Columns("InvoiceDesc").Visible = True
            .Columns("InvoiceDesc").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("InvoiceDesc").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("InvoiceDesc").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("InvoiceDesc").DataPropertyName = "gInvoiceDesc"     'data binding name
            tmpColumn += 1
            .ImportColumnDataName(tmpColumn) = "InvoiceDesc"  'Will be the field in the database
            .ImportColumnDefaultValue(tmpColumn) = ""
            .ImportColumnFormat(tmpColumn) = ""
            .ImportColumnHeader(tmpColumn) = "Invoice Description"
            .ImportColumnInvisible(tmpColumn) = False
            .ImportColumnMaxLen(tmpColumn) = 30
            .ImportColumnMinLen(tmpColumn) = 0
            .ImportColumnMaxVal(tmpColumn) = 0
            .ImportColumnMinVal(tmpColumn) = 0
            .ImportColumnNoDuplicates(tmpColumn) = False
            .ImportColumnRequired(tmpColumn) = False
            .ImportColumnStripAcct(tmpColumn) = False
            .ImportColumnType(tmpColumn) = TELTANORGridNET.ColumnImportType.TextImport


            .Columns.Add("PaymentDueDate", "PaymentDueDate")
            .Columns("PaymentDueDate").HeaderText = "Payment Due Date"
            .Columns("PaymentDueDate").Width = 100
            .Columns("PaymentDueDate").ReadOnly = True
            .Columns("PaymentDueDate").Visible = True
            .Columns("PaymentDueDate").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("PaymentDueDate").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("PaymentDueDate").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("PaymentDueDate").DataPropertyName = "gPaymentDueDate"     'data binding name
            tmpColumn += 1
            .ImportColumnDataName(tmpColumn) = "PaymentDueDate"  'Will be the field in the database
            .ImportColumnDefaultValue(tmpColumn) = ""
            .ImportColumnFormat(tmpColumn) = ""
            .ImportColumnHeader(tmpColumn) = "Payment Due Date"
            .ImportColumnInvisible(tmpColumn) = False
            .ImportColumnMaxLen(tmpColumn) = 0
            .ImportColumnMinLen(tmpColumn) = 0
            .ImportColumnMaxVal(tmpColumn) = 0
            .ImportColumnMinVal(tmpColumn) = 0
            .ImportColumnNoDuplicates(tmpColumn) = False
            .ImportColumnType(tmpColumn) = TELTANORGridNET.ColumnImportType.TextImport

            .Columns.Add("PaymentAmount", "PaymentAmount")
            .Columns("PaymentAmount").HeaderText = "Payment Amount"
            .Columns("PaymentAmount").Width = 100
            .Columns("PaymentAmount").ReadOnly = True
            .Columns("PaymentAmount").Visible = True
            .Columns("PaymentAmount").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("PaymentAmount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("PaymentAmount").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("PaymentAmount").DataPropertyName = "gPaymentAmount"     'data binding name
            tmpColumn += 1
            .ImportColumnDataName(tmpColumn) = "PaymentAmount"  'Will be the field in the database
            .ImportColumnDefaultValue(tmpColumn) = ""
            ' The amount columns and the discount percent are imported as numbers with the format
            ' "0.00".
            .ImportColumnFormat(tmpColumn) = "0.00"
            .ImportColumnHeader(tmpColumn) = "Payment Amount"
            .ImportColumnInvisible(tmpColumn) = False
            .ImportColumnMaxLen(tmpColumn) = 15
            .ImportColumnMinLen(tmpColumn) = 0
            .ImportColumnMaxVal(tmpColumn) = 0
            .ImportColumnMinVal(tmpColumn) = 0
            .ImportColumnNoDuplicates(tmpColumn) = False
            .ImportColumnRequired(tmpColumn) = False
            .ImportColumnStripAcct(tmpColumn) = False
            .ImportColumnType(tmpColumn) = TELTANORGridNET.ColumnImportType.NumberImport

            .Columns.Add("LiquidateAmount", "LiquidateAmount")
            .Columns("LiquidateAmount").HeaderText = "Liquidate Amount"
            .Columns("LiquidateAmount").Width = 100
            .Columns("LiquidateAmount").ReadOnly = True
            .Columns("LiquidateAmount").Visible = True
            .Columns("LiquidateAmount").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("LiquidateAmount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("LiquidateAmount").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("LiquidateAmount").DataPropertyName = "gLiquidateAmount"     'data binding name
            tmpColumn += 1
            .ImportColumnDataName(tmpColumn) = "LiquidateAmount"  'Will be the field in the database
            .ImportColumnDefaultValue(tmpColumn) = ""
            .ImportColumnFormat(tmpColumn) = "0.00"
            .ImportColumnHeader(tmpColumn) = "Liquidate Amount"
            .ImportColumnInvisible(tmpColumn) = False
            .ImportColumnMaxLen(tmpColumn) = 15
            .ImportColumnMinLen(tmpColumn) = 0
            .ImportColumnMaxVal(tmpColumn) = 0
            .ImportColumnMinVal(tmpColumn) = 0
            .ImportColumnNoDuplicates(tmpColumn) = False
            .ImportColumnRequired(tmpColumn) = False
            .ImportColumnStripAcct(tmpColumn) = False
            .ImportColumnType(tmpColumn) = TELTANORGridNET.ColumnImportType.NumberImport

            .Columns.Add("UseTax", "UseTax")
            .Columns("UseTax").HeaderText = "Use Tax"
            .Columns("UseTax").Width = 90
            .Columns("UseTax").ReadOnly = True
            .Columns("UseTax").Visible = True
            .Columns("UseTax").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("UseTax").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("UseTax").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("UseTax").DataPropertyName = "gUseTax"     'data binding name
            tmpColumn += 1
            .ImportColumnDataName(tmpColumn) = "UseTax"  'Will be the field in the database
            .ImportColumnDefaultValue(tmpColumn) = ""
            .ImportColumnFormat(tmpColumn) = ""
            .ImportColumnHeader(tmpColumn) = "Use Tax"
            .ImportColumnInvisible(tmpColumn) = False
            .ImportColumnMaxLen(tmpColumn) = 1
            .ImportColumnMinLen(tmpColumn) = 0
            .ImportColumnMaxVal(tmpColumn) = 0
            .ImportColumnMinVal(tmpColumn) = 0
            .ImportColumnNoDuplicates(tmpColumn) = False
            .ImportColumnRequired(tmpColumn) = False
            .ImportColumnStripAcct(tmpColumn) = False
            .ImportColumnType(tmpColumn) = TELTANORGridNET.ColumnImportType.TextImport

            .Columns.Add("Flag1099", "Flag1099")
            .Columns("Flag1099").HeaderText = "1099 Flag"
            .Columns("Flag1099").Width = 90
            .Columns("Flag1099").ReadOnly = True
            .Columns("Flag1099").Visible = True
            .Columns("Flag1099").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("Flag1099").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Flag1099").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Flag1099").DataPropertyName = "gFlag1099"     'data binding name
            tmpColumn += 1
            .ImportColumnDataName(tmpColumn) = "Flag1099"  'Will be the field in the database
            .ImportColumnDefaultValue(tmpColumn) = ""
            .ImportColumnFormat(tmpColumn) = ""
            .ImportColumnHeader(tmpColumn) = "1099 Flag"
            .ImportColumnInvisible(tmpColumn) = False
            .ImportColumnMaxLen(tmpColumn) = 1
            .ImportColumnMinLen(tmpColumn) = 0
            .ImportColumnMaxVal(tmpColumn) = 0
            .ImportColumnMinVal(tmpColumn) = 0
            .ImportColumnNoDuplicates(tmpColumn) = False
            .ImportColumnRequired(tmpColumn) = False
            .ImportColumnStripAcct(tmpColumn) = False
            .ImportColumnType(tmpColumn) = TELTANORGridNET.ColumnImportType.TextImport


            .Columns.Add("DiscountFlag", "DiscountFlag")
            .Columns("DiscountFlag").HeaderText = "Discount Flag"
            .Columns("DiscountFlag").Width = 90
            .Columns("DiscountFlag").ReadOnly = True
            .Columns("DiscountFlag").Visible = True
            .Columns("DiscountFlag").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("DiscountFlag").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("DiscountFlag").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("DiscountFlag").DataPropertyName = "gDiscountFlag"     'data binding name
            tmpColumn += 1
            .ImportColumnDataName(tmpColumn) = "DiscountFlag"  'Will be the field in the database
            .ImportColumnDefaultValue(tmpColumn) = ""
            .ImportColumnFormat(tmpColumn) = ""
            .ImportColumnHeader(tmpColumn) = "Discount Flag"
            .ImportColumnInvisible(tmpColumn) = False
            .ImportColumnMaxLen(tmpColumn) = 1
            .ImportColumnMinLen(tmpColumn) = 0
            .ImportColumnMaxVal(tmpColumn) = 0
            .ImportColumnMinVal(tmpColumn) = 0
            .ImportColumnNoDuplicates(tmpColumn) = False
            .ImportColumnRequired(tmpColumn) = False
            .ImportColumnStripAcct(tmpColumn) = False
            .ImportColumnType(tmpColumn) = TELTANORGridNET.ColumnImportType.TextImport

            .Columns.Add("DiscountPercent", "DiscountPercent")
            .Columns("DiscountPercent").HeaderText = "Discount Percent"
            .Columns("DiscountPercent").Width = 100
            .Columns("DiscountPercent").ReadOnly = True
            .Columns("DiscountPercent").Visible = True
            .Columns("DiscountPercent").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("DiscountPercent").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("DiscountPercent").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("DiscountPercent").DataPropertyName = "gDiscountPercent"     'data binding name
            tmpColumn += 1
            .ImportColumnDataName(tmpColumn) = "DiscountPercent"  'Will be the field in the database
            .ImportColumnDefaultValue(tmpColumn) = ""
            .ImportColumnFormat(tmpColumn) = "0.00"
            .ImportColumnHeader(tmpColumn) = "Discount Percent"
            .ImportColumnInvisible(tmpColumn) = False
            .ImportColumnMaxLen(tmpColumn) = 8
            .ImportColumnMinLen(tmpColumn) = 0
            .ImportColumnMaxVal(tmpColumn) = 0
            .ImportColumnMinVal(tmpColumn) = 0
            .ImportColumnNoDuplicates(tmpColumn) = False
            .ImportColumnRequired(tmpColumn) = False
            .ImportColumnStripAcct(tmpColumn) = False
            .ImportColumnType(tmpColumn) = TELTANORGridNET.ColumnImportType.NumberImport

            .Columns.Add("AddressNumber", "AddressNumber")
            .Columns("AddressNumber").HeaderText = "Address Number"
            .Columns("AddressNumber").Width = 90
            .Columns("AddressNumber").ReadOnly = True
            .Columns("AddressNumber").Visible = True
            .Columns("AddressNumber").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("AddressNumber").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("AddressNumber").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("AddressNumber").DataPropertyName = "gAddressNumber"     'data binding name
            tmpColumn += 1
            .ImportColumnDataName(tmpColumn) = "AddressNumber"  'Will be the field in the database
            .ImportColumnDefaultValue(tmpColumn) = ""
            .ImportColumnFormat(tmpColumn) = ""
            .ImportColumnHeader(tmpColumn) = "Address Number"
            .ImportColumnInvisible(tmpColumn) = False
            .ImportColumnMaxLen(tmpColumn) = 2
            .ImportColumnMinLen(tmpColumn) = 0
            .ImportColumnMaxVal(tmpColumn) = 0
            .ImportColumnMinVal(tmpColumn) = 0
            .ImportColumnNoDuplicates(tmpColumn) = False
            .ImportColumnRequired(tmpColumn) = False
            .ImportColumnStripAcct(tmpColumn) = False
            .ImportColumnType(tmpColumn) = TELTANORGridNET.ColumnImportType.TextImport

            .Columns.Add("SeparateCheck", "SeparateCheck")
            .Columns("SeparateCheck").HeaderText = "Separate Check"
            .Columns("SeparateCheck").Width = 90
            .Columns("SeparateCheck").ReadOnly = True
            .Columns("SeparateCheck").Visible = True
            .Columns("SeparateCheck").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("SeparateCheck").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("SeparateCheck").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("SeparateCheck").DataPropertyName = "gSeparateCheck"     'data binding name
            tmpColumn += 1
            .ImportColumnDataName(tmpColumn) = "SeparateCheck"  'Will be the field in the database
            .ImportColumnDefaultValue(tmpColumn) = ""
            .ImportColumnFormat(tmpColumn) = ""
            .ImportColumnHeader(tmpColumn) = "Separate Check"
            .ImportColumnInvisible(tmpColumn) = False
            .ImportColumnMaxLen(tmpColumn) = 1
            .ImportColumnMinLen(tmpColumn) = 0
            .ImportColumnMaxVal(tmpColumn) = 0
            .ImportColumnMinVal(tmpColumn) = 0
            .ImportColumnNoDuplicates(tmpColumn) = False
            .ImportColumnRequired(tmpColumn) = False
            .ImportColumnStripAcct(tmpColumn) = False
            .ImportColumnType(tmpColumn) = TELTANORGridNET.ColumnImportType.TextImport

            'validated add
            .Columns.Add("Validated", "Validated")
            ' Validated is a grid column only. It has no import definition, since its value always
            ' comes from ImportFile or the API result. It is hidden and cannot be sorted.
            .Columns("Validated").HeaderText = "Validated"
            .Columns("Validated").Width = 90
            .Columns("Validated").ReadOnly = True
            .Columns("Validated").Visible = False
            .Columns("Validated").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Validated").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Validated").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Validated").DataPropertyName = "gValidated"     'data binding name

            'load up the grid settings
            TELTANORSystem.TELTANORNetBase.SaveCustomSettings.LoadGridSettings(grdMain, True, True, False, "frmPOPaymentsImportGrid")
        End With

    End Sub

    ''' <summary>
    ''' Runs from FormClosing. The grid key "frmPOPaymentsImportGrid" must stay the same as the one
    ''' FormatMainGrid loads, or saved layouts are never read back.
    ''' </summary>
    Private Sub SaveSettings()
        'save form's size and position
        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.SaveFormSettings(Me, "")
        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.SaveGridSettings(grdMain, True, True, True, "frmPOPaymentsImportGrid")

    End Sub

    ''' <summary>
    ''' Restores the saved size and position, passing 1092 and 659 along with the form. The Load
    ''' handler calls it before building the grid.
    ''' </summary>
    Private Sub LoadSettings()
        'load form's size and position
        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.LoadFormSettings(Me, 1092, 659, "")
    End Sub

    ''' <summary>
    ''' Posts the checked, validated rows and rebuilds the grid from the posting results. It returns
    ''' False when ValidData rejects the rows or the request fails, and True otherwise. Conversion
    ''' or batch-parse exceptions propagate to tsbSave_Click, which reports them.
    ''' </summary>
    Private Function SaveData() As Boolean

        ' Stops before any request when a checked row is not validated. The message has already
        ' been shown by ValidData.
        If Not ValidData() Then Return False

        'Set up records for save
        Dim tmpPoPaymentImportEntries As List(Of POPaymentImportDataDto) = New List(Of POPaymentImportDataDto)

        ' Same table the grid edits. ValidData has already pushed any pending cell edit into these
        ' rows.
        For Each Row As Data.DataRow In _RecordData_DataSet.Tables("Table1").Rows

            Dim tmpcheckbox As String = Row("gCheckbox").ToString()
            Dim tmpValidated As String = Row("gValidated").ToString()

            ' gCheckbox is a String column, so the Boolean True stored on import or rebuild reads
            ' back as "True". Only rows that are both checked and marked "Y" by the last Verify
            ' are sent.
            If tmpcheckbox = "True" AndAlso tmpValidated = "Y" Then
                Dim tmpPoPaymentImportEntry As New POPaymentImportDataDto
                With tmpPoPaymentImportEntry
                    ' The field conversions repeat those in VerifyData. A change to one mapping
                    ' must be made in both, or Verify and Save send different data.
                    .PoNo = Convert.ToInt32(Row("gPONumber").ToString())
                    .AcctLine = Convert.ToDecimal(Row("gAcctLine").ToString())
                    .PaymentType = Row("gPaymentType").ToString()

                    ' Empty invoice date not accepted
                    Try
                        .InvoiceDate = Convert.ToDateTime(Row("gInvoiceDate").ToString())
                    Catch ex As Exception
                        .InvoiceDate = Nothing
                    End Try

                    .InvDescription = Row("gInvoiceDesc").ToString()

                    ' PaymentDueDate default to current date
                    Try
                        .PaymentDueDate = Convert.ToDateTime(Row("gPaymentDueDate").ToString())
                    Catch ex As Exception
                        .PaymentDueDate = Nothing
                    End Try

                    .PaymentAmt = Convert.ToDecimal(Row("gPaymentAmount").ToString())
                    .LiquidateAmt = Convert.ToDecimal(Row("gLiquidateAmount").ToString())
                    .UseTaxFlag = Row("gUseTax").ToString()
                    .Flag1099 = Row("gFlag1099").ToString()
                    .DiscountFlag = Row("gDiscountFlag").ToString()

                    Try
                        .DiscountPct = Convert.ToDecimal(Row("gDiscountPercent").ToString())
                    Catch ex As Exception
                        .DiscountPct = Nothing
                    End Try

                    .AddressNo = Convert.ToInt32(Row("gAddressNumber").ToString())
                    .SeparateCheckFlag = Row("gSeparateCheck").ToString()

                End With
                tmpPoPaymentImportEntries.Add(tmpPoPaymentImportEntry)
            End If
        Next


        ' batch number and desc
        Dim tmpPoPaymentImportRequest As POPaymentImportRequestDto = New POPaymentImportRequestDto
        With tmpPoPaymentImportRequest
            .DiNo = Convert.ToInt32(TELTANORClass.UserDiNo)
            .YrNo = Convert.ToInt32(GetFullYear(UserYear))

            Dim BatchNo As Integer = 0
            If _currBatchEnvironment.BatchType = BatchEnvironment.BatchTypes.NoBatching Then
                .BatchNo = 0
            Else
                ' ValidData does not check the batch, so this is the first parse on the save path.
                ' Text shorter than four characters or not numeric throws here, and the Save
                ' handler reports it.
                BatchNo = Convert.ToInt32(qcbBatchNumber.Text.Substring(0, 4))
                .BatchNo = BatchNo

            End If

            .Description = qtbDescription.Text
            ' Cleared here so the API posts the entries instead of only checking them. The
            ' endpoint is the same as Verify's.
            .ValidateOnly = False

            .PoPaymentImportEntries = tmpPoPaymentImportEntries

        End With


        ' store the records
        Dim tmppoPaymentImportResult As POPaymentImportResultDto
        Dim tmpErrMsg As String
        ' Paints the status before the blocking call, as in VerifyData.
        SetFormDisplayStatus(Me, "Updating Records")
        tmpErrMsg = ""
        tmppoPaymentImportResult = Nothing
        ' Same call pattern as VerifyData. The result or the error text is filled by reference.
        If New WebApiSyncCalls(Of POPaymentImportResultDto)().UpDateSingleRecord(Of POPaymentImportRequestDto)("/accountspayable/POPaymentImport", tmppoPaymentImportResult, tmpErrMsg, tmpPoPaymentImportRequest) Then

            ' The counts come from the posting result. An unchecked row that was never sent is not
            ' in either count.
            SetFormDisplayStatus(Me, String.Format("{0} records were updated with {1} errors.", tmppoPaymentImportResult.TotalRecordsProcessed, tmppoPaymentImportResult.TotalErrors))

            ' Send result to set up table and load grid
            SetupDataSetForDetailRecords(tmppoPaymentImportResult, True)
            ' Rebinds because SetupDataSetForDetailRecords replaced the DataSet. Rows not included
            ' in the result are gone from the grid afterwards.
            Me._RecordsBindingSource.DataSource = Me._RecordData_DataSet
            Me._RecordsBindingSource.DataMember = "Table1"
            grdMain.DataSource = Me._RecordsBindingSource
            grdMain.ReadOnly = True

            ' The rebuild with savingData True has set _CanSaveRecords to False, so Save is
            ' disabled until another Verify succeeds.
            EnableDisableFields()

            Return True

        Else
            ' there was an error, return to view
            _CanSaveRecords = False
            ' On a failed post the grid is cleared and Save is disabled, but the DataSet keeps the
            ' rows that were sent.
            grdMain.DataSource = Nothing
            grdMain.ClearGrid()
            grdMain.ReadOnly = True
            SetFormDisplayStatus(Me, tmpErrMsg)

            EnableDisableFields()

            Return False
        End If

    End Function

    ''' <summary>
    ''' Returns False and shows the first offending row when any checked row is not marked
    ''' validated. It returns True otherwise, including when the table is empty, in which case
    ''' SaveData sends an empty entry list.
    ''' </summary>
    Private Function ValidData() As Boolean
        'Make sure dataset will update properly
        grdMain.EndEdit()
        ' Commits any row still held in edit, so the checkbox values read below include the user's
        ' last change.
        DataSetForceChangedRowsToUpdate(_RecordData_DataSet)

        ' Counts from 1 in table order. The grid's columns sort automatically, so "Row 3" means
        ' the third DataTable row, which after a sort may not be the third row on screen.
        Dim count As Integer = 0
        For Each Row As Data.DataRow In _RecordData_DataSet.Tables("Table1").Rows
            count += 1
            'Process one row at a time
            Dim checkbox As String = Row("gCheckbox").ToString()

            ' Rows start as "N" on import and after Save. They become "Y" only through a
            ' successful Verify or upload. `And` evaluates both sides, which is harmless here
            ' since both are plain string reads.
            If Row("gValidated").ToString() = "N" And checkbox = "True" Then
                MsgBox("Row " & count & ": You cannot save a row with errors.")
                Return False
            End If

        Next

        Return True
    End Function

    ''' <summary>
    ''' Lets the grid read the user's file, then copies each non-empty imported row into a new
    ''' DataTable and binds it to the grid. Every row starts checked and marked "N", so Save refuses
    ''' them until a Verify marks them "Y". Exceptions are swallowed, and the cursor and Save state
    ''' are reset at the end.
    ''' </summary>
    Private Sub ImportFile()
        Try
            With grdMain

                Try
                    DisplayStatus("Importing ...")
                    ' False means the user cancelled the file selection, and nothing in the form
                    ' has changed yet.
                    If Not .ImportUserData() Then
                        DisplayStatus("Import cancelled")
                        Exit Sub
                    End If
                    ' The wait cursor is set only after ImportUserData returns, so it is not shown
                    ' while the user is choosing a file.
                    Me.Cursor = Cursors.WaitCursor

                    DisplayStatus("Checking records ...")
                    ' Remembers the folder the user picked, so the next form instance starts its
                    ' import there.
                    modGlobal._POImportFolder = .ImportFileLocation

                    ' Exit Sub skips the cursor reset at the end of the method, so the cursor is
                    ' reset here.
                    If .ImportRows = 0 Then
                        DisplayStatus("no records imported")
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If

                    Dim returnData As POPaymentImportResultDto = New POPaymentImportResultDto()
                    Dim messages As List(Of POPaymentImportDataDto) = New List(Of POPaymentImportDataDto)

                    ' The new DataSet replaces the old one at once. The grid stays bound to the
                    ' previous one until the rebinding after the row loop.
                    _RecordData_DataSet = New System.Data.DataSet()

                    Dim tmpPOPaymentImportTable As System.Data.DataTable = New System.Data.DataTable()

                    Try
                        _RecordData_DataSet = New System.Data.DataSet()
                        'Fields for DCC505
                        Dim newColumn As System.Data.DataColumn
                        ' The column set and types match those in SetupDataSetForDetailRecords and
                        ' the DataPropertyName values in FormatMainGrid. The three must change
                        ' together.
                        newColumn = New System.Data.DataColumn()
                        newColumn.ColumnName = "gCheckbox"
                        newColumn.DataType = Type.GetType("System.String")
                        tmpPOPaymentImportTable.Columns.Add(newColumn)

                        newColumn = New System.Data.DataColumn()
                        newColumn.ColumnName = "gStatus"
                        newColumn.DataType = Type.GetType("System.String")
                        tmpPOPaymentImportTable.Columns.Add(newColumn)

                        newColumn = New System.Data.DataColumn()
                        newColumn.ColumnName = "gPONumber"
                        ' Decimal type even though the PO number is stored through CInt.
                        ' VerifyData and SaveData read it back as text and convert it to Int32.
                        newColumn.DataType = Type.GetType("System.Decimal")
                        tmpPOPaymentImportTable.Columns.Add(newColumn)

                        newColumn = New System.Data.DataColumn()
                        newColumn.ColumnName = "gAcctLine"
                        newColumn.DataType = Type.GetType("System.Decimal")
                        tmpPOPaymentImportTable.Columns.Add(newColumn)

                        newColumn = New System.Data.DataColumn()
                        newColumn.ColumnName = "gPaymentType"
                        newColumn.DataType = Type.GetType("System.String")
                        tmpPOPaymentImportTable.Columns.Add(newColumn)

                        newColumn = New System.Data.DataColumn()
                        newColumn.ColumnName = "gInvoiceDate"
                        ' Dates are kept as text, so whatever form the file used is shown
                        ' unchanged until Verify converts it.
                        newColumn.DataType = Type.GetType("System.String")
                        tmpPOPaymentImportTable.Columns.Add(newColumn)

                        newColumn = New System.Data.DataColumn()
                        newColumn.ColumnName = "gInvoiceDesc"
                        newColumn.DataType = Type.GetType("System.String")
                        tmpPOPaymentImportTable.Columns.Add(newColumn)

                        newColumn = New System.Data.DataColumn()
                        newColumn.ColumnName = "gPaymentDueDate"
                        newColumn.DataType = Type.GetType("System.String")
                        tmpPOPaymentImportTable.Columns.Add(newColumn)

                        newColumn = New System.Data.DataColumn()
                        newColumn.ColumnName = "gPaymentAmount"
                        newColumn.DataType = Type.GetType("System.Decimal")
                        tmpPOPaymentImportTable.Columns.Add(newColumn)

                        newColumn = New System.Data.DataColumn()
                        newColumn.ColumnName = "gLiquidateAmount"
                        newColumn.DataType = Type.GetType("System.Decimal")
                        tmpPOPaymentImportTable.Columns.Add(newColumn)

                        newColumn = New System.Data.DataColumn()
                        newColumn.ColumnName = "gUseTax"
                        newColumn.DataType = Type.GetType("System.String")
                        tmpPOPaymentImportTable.Columns.Add(newColumn)

                        newColumn = New System.Data.DataColumn()
                        newColumn.ColumnName = "gFlag1099"
                        newColumn.DataType = Type.GetType("System.String")
                        tmpPOPaymentImportTable.Columns.Add(newColumn)

                        newColumn = New System.Data.DataColumn()
                        newColumn.ColumnName = "gDiscountFlag"
                        newColumn.DataType = Type.GetType("System.String")
                        tmpPOPaymentImportTable.Columns.Add(newColumn)

                        newColumn = New System.Data.DataColumn()
                        newColumn.ColumnName = "gDiscountPercent"
                        newColumn.DataType = Type.GetType("System.Decimal")
                        tmpPOPaymentImportTable.Columns.Add(newColumn)

                        newColumn = New System.Data.DataColumn()
                        newColumn.ColumnName = "gAddressNumber"
                        newColumn.DataType = Type.GetType("System.Decimal")
                        tmpPOPaymentImportTable.Columns.Add(newColumn)

                        newColumn = New System.Data.DataColumn()
                        newColumn.ColumnName = "gSeparateCheck"
                        newColumn.DataType = Type.GetType("System.String")
                        tmpPOPaymentImportTable.Columns.Add(newColumn)

                        newColumn = New System.Data.DataColumn()
                        newColumn.ColumnName = "gValidated"
                        newColumn.DataType = Type.GetType("System.String")
                        tmpPOPaymentImportTable.Columns.Add(newColumn)

                        ' Accepts the schema-only table before rows are added. The second
                        ' AcceptChanges after the loop covers the rows.
                        tmpPOPaymentImportTable.AcceptChanges()

                        ' The table has no name, so the DataSet names it "Table1", the name every
                        ' reader and binding here uses.
                        _RecordData_DataSet.Tables.Add(tmpPOPaymentImportTable)

                    Catch ex As Exception
                        _RecordData_DataSet = Nothing
                    End Try

                    ' ImportRows is the number of rows the grid read from the file. Rows judged
                    ' empty below are skipped, so the table can end with fewer rows.
                    For RowCount As Integer = 0 To .ImportRows - 1

                        DisplayStatus("Importing " & (RowCount + 1).ToString & " of " & .ImportRows.ToString & " ...")
                        ' Pumps messages so the status text repaints on each row. Pending clicks
                        ' on other buttons are also processed while the loop runs.
                        Application.DoEvents()

                        Dim NewRow As Data.DataRow
                        Dim testRows As Boolean = True
                        Dim lastColumn As Integer

                        ' check to see if any rows have data
                        lastColumn = .ImportColumns - 1
                        ' A row counts as empty only when every checked column is empty. The first
                        ' non-empty value sets testRows to False and stops the scan.
                        For i As Integer = 0 To lastColumn
                            ' Only the first nine import columns, PONumber through UseTax, take
                            ' part. A row with data only in Flag1099 or a later column is skipped
                            ' as empty.
                            If i >= 9 Then Exit For
                            Dim tmpColName As String = .ImportColumnDataName(i)
                            Dim tmpColValue As String = Trim(.ImportGetCellData(RowCount, tmpColName))
                            ' For PONumber, AcctLine and the two amounts, "0" counts as empty. A
                            ' row whose only entries are PO "0" and account line "0" is therefore
                            ' skipped.
                            If tmpColName = "PONumber" Then
                                If tmpColValue = "" OrElse tmpColValue = "0" Then
                                    'Continue
                                Else
                                    testRows = False
                                    Exit For
                                End If
                            ElseIf tmpColName = "AcctLine" Then
                                If tmpColValue = "" OrElse tmpColValue = "0" Then
                                    'Continue
                                Else
                                    testRows = False
                                    Exit For
                                End If
                            ElseIf tmpColName = "PaymentAmount" Then
                                If tmpColValue = "" OrElse tmpColValue = "0" Then
                                    'Continue
                                Else
                                    testRows = False
                                    Exit For
                                End If
                            ElseIf tmpColName = "LiquidateAmount" Then
                                If tmpColValue = "" OrElse tmpColValue = "0" Then
                                    'Continue
                                Else
                                    testRows = False
                                    Exit For
                                End If
                            ElseIf tmpColName = "DiscountPercent" Then
                                If tmpColValue = "" OrElse tmpColValue = "0" Then
                                    'Continue
                                Else
                                    testRows = False
                                    Exit For
                                End If
                            Else
                                ' Any other column counts as non-empty as soon as its trimmed text
                                ' is not blank.
                                If tmpColValue <> "" Then
                                    testRows = False
                                    Exit For
                                End If
                            End If
                        Next

                        ' Continue For moves to the next file row without adding anything to the
                        ' table.
                        If testRows Then
                            ' empty row
                            Continue For
                        Else

                            ' create a new record row
                            Dim returnDataData As POPaymentImportDataDto = New POPaymentImportDataDto()
                            ' Every new row starts checked and marked "N". This is why Save
                            ' refuses it until a Verify marks it "Y".
                            NewRow = tmpPOPaymentImportTable.NewRow()
                            NewRow("gCheckbox") = True
                            NewRow("gValidated") = "N"

                            ' Walks all 14 import columns by data name, so the Case labels below
                            ' depend on the names set in FormatMainGrid and not on position.
                            For ColCount As Integer = 0 To .ImportColumns - 1
                                Dim ColName As String = .ImportColumnDataName(ColCount)
                                Dim ColValue As String = Trim(.ImportGetCellData(RowCount, ColName))

                                ' Writes each cell's row, column, name and trimmed value to the
                                ' console as it is read.
                                System.Console.WriteLine("(row " & RowCount.ToString & ", col " & ColCount.ToString & ") " & ColName & "=[" & ColValue & "]")

                                ' figure out the field name
                                Select Case ColName
                                    Case "PONumber"
                                        ' A non-numeric PO number leaves this cell null.
                                        ' VerifyData later passes the null's empty text to
                                        ' Convert.ToInt32, which throws. The Verify handler
                                        ' reports that, and no request is sent.
                                        If IsNumeric(ColValue) Then NewRow("gPONumber") = CInt(ColValue)
                                    Case "AcctLine"
                                        ' A non-numeric account line leaves gAcctLine null, and
                                        ' VerifyData's decimal conversion of its empty text then
                                        ' throws.
                                        If IsNumeric(ColValue) Then NewRow("gAcctLine") = CDec(ColValue)
                                    Case "PaymentType"
                                        ' Text fields are stored trimmed, as read. Length limits
                                        ' are left to the grid's import settings.
                                        NewRow("gPaymentType") = ColValue
                                    Case "InvoiceDate"

                                        ' Blank text becomes an empty string. Text that IsDate
                                        ' accepts is kept as written. Other numeric text goes to
                                        ' getDateFromCCYYMMDDString. Text that is neither leaves
                                        ' the cell null, which VerifyData turns into Nothing.
                                        Try
                                            If Trim(ColValue) = "" Then
                                                NewRow("gInvoiceDate") = ""
                                            ElseIf IsDate(ColValue) Then
                                                NewRow("gInvoiceDate") = ColValue
                                            ElseIf IsNumeric(ColValue) Then
                                                NewRow("gInvoiceDate") = getDateFromCCYYMMDDString(ColValue)
                                            End If
                                        Catch ex As Exception    'date is wrong
                                            ' A failing conversion, such as numeric text that
                                            ' getDateFromCCYYMMDDString rejects, stores an empty
                                            ' string instead of ending the import.
                                            NewRow("gInvoiceDate") = ""
                                        End Try

                                    Case "InvoiceDesc"
                                        NewRow("gInvoiceDesc") = ColValue
                                    Case "PaymentDueDate"

                                        ' Same rules as the invoice date, applied to the payment
                                        ' due date.
                                        Try
                                            If Trim(ColValue) = "" Then
                                                NewRow("gPaymentDueDate") = ""
                                            ElseIf IsDate(ColValue) Then
                                                NewRow("gPaymentDueDate") = ColValue
                                            ElseIf IsNumeric(ColValue) Then
                                                NewRow("gPaymentDueDate") = getDateFromCCYYMMDDString(ColValue)
                                            End If
                                        Catch ex As Exception    'date is wrong
                                            NewRow("gPaymentDueDate") = ""
                                        End Try

                                    Case "PaymentAmount"
                                        ' A blank amount is stored as zero. A non-numeric amount
                                        ' makes CDec throw, and the
                                        ' catch at the end of the outer Try ends the import. Rows
                                        ' after it are not read, and the new table is never bound
                                        ' to the grid.
                                        If ColValue <> "" Then NewRow("gPaymentAmount") = CDec(ColValue) Else NewRow("gPaymentAmount") = 0
                                    Case "LiquidateAmount"
                                        ' Same rule as the payment amount: blank becomes 0, and
                                        ' non-numeric text throws and ends the import.
                                        If ColValue <> "" Then NewRow("gLiquidateAmount") = CDec(ColValue) Else NewRow("gLiquidateAmount") = 0
                                    Case "UseTax"
                                        NewRow("gUseTax") = ColValue
                                    Case "Flag1099"
                                        NewRow("gFlag1099") = ColValue
                                    Case "DiscountFlag"
                                        NewRow("gDiscountFlag") = ColValue
                                    Case "DiscountPercent"
                                        ' Blank becomes 0. Non-numeric text makes CDec throw and
                                        ' ends the import in the same way as a bad payment amount.
                                        If ColValue.Trim <> "" Then
                                            NewRow("gDiscountPercent") = CDec(ColValue)
                                        Else
                                            NewRow("gDiscountPercent") = 0
                                        End If
                                    Case "AddressNumber"
                                        ' Starts at 0 so blank text leaves a number in the cell.
                                        ' Non-numeric text makes CInt throw and ends the import.
                                        NewRow("gAddressNumber") = 0
                                        If ColValue.Trim <> "" Then NewRow("gAddressNumber") = CInt(ColValue)
                                    Case "SeparateCheck"
                                        NewRow("gSeparateCheck") = ColValue
                                End Select   '  column name
                            Next   'colcount

                            ' Only rows that passed the empty-row test are added, each with the
                            ' defaults set above and the converted cells.
                            tmpPOPaymentImportTable.Rows.Add(NewRow)

                        End If

                    Next   'RowCount

                    ' Marks the imported rows unchanged, so later edits in the grid are the only
                    ' pending changes.
                    tmpPOPaymentImportTable.AcceptChanges()

                    ' The new table is bound only here, after every row has been read. An
                    ' exception in the loop skips this, and the grid keeps its earlier binding.
                    Me._RecordsBindingSource.DataSource = _RecordData_DataSet
                    Me._RecordsBindingSource.DataMember = "Table1"
                    grdMain.DataSource = Me._RecordsBindingSource

                Catch ex As Exception
                End Try

            End With

        Catch ex As Exception
        End Try

        ' Reached after success and after any exception swallowed above. The two early exits
        ' return before this point, which is why the zero-rows path resets the cursor itself.
        Me.Cursor = Cursors.Default
        ' Import does not touch _CanSaveRecords, so Save keeps whatever state the last Verify or
        ' Save left.
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Uploads raw file bytes, with the batch, description and file name, to the file-import
    ''' endpoint. It then fills the grid from the returned per-row validation, as Verify does. A
    ''' batch-combo text that cannot be parsed throws from here to the caller.
    ''' </summary>
    Private Sub CallAPIToImportData(ByVal byteArray As Byte(), ByVal FileName As String)

        ' Cleared first, so Save is enabled afterwards only when this upload returns a validated
        ' entry.
        _CanSaveRecords = False

        Dim tmpPoPaymentImportFileRequest As POPaymentImportFileRequestDto = New POPaymentImportFileRequestDto

        ' Make sure we have empty dataset
        Try
            ' Drops the previous binding, data and grid rows before the upload, so a failed call
            ' leaves an empty, read-only grid.
            Me._RecordsBindingSource = New BindingSource()
            Me._RecordData_DataSet = New System.Data.DataSet()
            grdMain.DataSource = Nothing
            grdMain.ClearGrid()
            grdMain.ReadOnly = True
        Catch ex As Exception
        End Try

        With tmpPoPaymentImportFileRequest

            .DiNo = Convert.ToInt32(TELTANORClass.UserDiNo)
            .YrNo = Convert.ToInt32(GetFullYear(UserYear))

            Dim BatchNo As Integer = 0
            If _currBatchEnvironment.BatchType = BatchEnvironment.BatchTypes.NoBatching Then
                .BatchNo = 0
            Else
                ' No earlier check here. Text shorter than four characters or not numeric throws
                ' before any request is built.
                BatchNo = Convert.ToInt32(qcbBatchNumber.Text.Substring(0, 4))
                .BatchNo = BatchNo

            End If

            .Description = qtbDescription.Text
            ' The file is sent whole, with the header row kept for the API to handle.
            .RemoveHeaderRow = False

            .FileName = FileName
            .UploadedFile = byteArray

        End With

        ' store the records
        Dim tmpPoPaymentImportResult As POPaymentImportResultDto
        Dim tmpErrMsg As String
        SetFormDisplayStatus(Me, "Uploading Records")
        tmpErrMsg = ""
        tmpPoPaymentImportResult = Nothing
        ' Uses the file-import endpoint, not the one used by Verify and Save. The result type and
        ' call pattern are the same.
        If New WebApiSyncCalls(Of POPaymentImportResultDto)().UpDateSingleRecord(Of POPaymentImportFileRequestDto)("/accountspayable/popaymentfileimport", tmpPoPaymentImportResult, tmpErrMsg, tmpPoPaymentImportFileRequest) Then

            SetFormDisplayStatus(Me, String.Format("{0} records were processed with {1} errors.", tmpPoPaymentImportResult.TotalRecordsProcessed, tmpPoPaymentImportResult.TotalErrors))

            ' Send result to set up table and load grid
            SetupDataSetForDetailRecords(tmpPoPaymentImportResult, False)
            Me._RecordsBindingSource.DataSource = Me._RecordData_DataSet
            Me._RecordsBindingSource.DataMember = "Table1"
            grdMain.DataSource = Me._RecordsBindingSource
            ' Unlike after Verify and Save, the grid is left editable after a successful upload.
            grdMain.ReadOnly = False

        Else
            ' there was an error, return to view
            _CanSaveRecords = False
            grdMain.DataSource = Nothing
            grdMain.ClearGrid()
            grdMain.ReadOnly = True
            SetFormDisplayStatus(Me, tmpErrMsg)
        End If

        EnableDisableFields()

    End Sub

    ''' <summary>
    ''' Replaces _RecordData_DataSet with a new one-table DataSet built from an API result.
    ''' savingData True fills each row from the posting outcome and leaves every row unchecked,
    ''' marked "N" and not savable. False fills each row from the validation outcome and checks and
    ''' marks the rows that validated. Any failure while building the schema or adding the table
    ''' leaves the DataSet as Nothing.
    ''' </summary>
    Private Sub SetupDataSetForDetailRecords(ByVal returnData As POPaymentImportResultDto, ByVal savingData As Boolean)

        ' query returned dataset, set it up for the form and grid
        Dim tmpPOPaymentImportTable As System.Data.DataTable
        Dim tmpPOPaymentImportTable_newRow As System.Data.DataRow
        Dim tmpPOPaymentImportColumn As System.Data.DataColumn

        Dim tmpMsg As String
        Dim tmpFirstMessage As Boolean

        ' Setup data
        tmpPOPaymentImportTable = New System.Data.DataTable

        ' Setup output messages
        Try

            ' A new DataSet is created on every call, so the rows of the previous table are
            ' discarded and never merged.
            _RecordData_DataSet = New DataSet

            'Fields for DCC505
            tmpPOPaymentImportColumn = New DataColumn
            tmpPOPaymentImportColumn.ColumnName = "gCheckbox"
            tmpPOPaymentImportColumn.DataType = System.Type.GetType("System.String")
            tmpPOPaymentImportTable.Columns.Add(tmpPOPaymentImportColumn)

            tmpPOPaymentImportColumn = New DataColumn
            tmpPOPaymentImportColumn.ColumnName = "gStatus"
            tmpPOPaymentImportColumn.DataType = System.Type.GetType("System.String")
            tmpPOPaymentImportTable.Columns.Add(tmpPOPaymentImportColumn)

            tmpPOPaymentImportColumn = New DataColumn
            tmpPOPaymentImportColumn.ColumnName = "gPONumber"
            tmpPOPaymentImportColumn.DataType = System.Type.GetType("System.Decimal")
            tmpPOPaymentImportTable.Columns.Add(tmpPOPaymentImportColumn)

            tmpPOPaymentImportColumn = New DataColumn
            tmpPOPaymentImportColumn.ColumnName = "gAcctLine"
            tmpPOPaymentImportColumn.DataType = System.Type.GetType("System.Decimal")
            tmpPOPaymentImportTable.Columns.Add(tmpPOPaymentImportColumn)

            tmpPOPaymentImportColumn = New DataColumn
            tmpPOPaymentImportColumn.ColumnName = "gPaymentType"
            tmpPOPaymentImportColumn.DataType = System.Type.GetType("System.String")
            tmpPOPaymentImportTable.Columns.Add(tmpPOPaymentImportColumn)

            tmpPOPaymentImportColumn = New DataColumn
            tmpPOPaymentImportColumn.ColumnName = "gInvoiceDate"
            tmpPOPaymentImportColumn.DataType = System.Type.GetType("System.String")
            tmpPOPaymentImportTable.Columns.Add(tmpPOPaymentImportColumn)

            tmpPOPaymentImportColumn = New DataColumn
            tmpPOPaymentImportColumn.ColumnName = "gInvoiceDesc"
            tmpPOPaymentImportColumn.DataType = System.Type.GetType("System.String")
            tmpPOPaymentImportTable.Columns.Add(tmpPOPaymentImportColumn)

            tmpPOPaymentImportColumn = New DataColumn
            tmpPOPaymentImportColumn.ColumnName = "gPaymentDueDate"
            tmpPOPaymentImportColumn.DataType = System.Type.GetType("System.String")
            tmpPOPaymentImportTable.Columns.Add(tmpPOPaymentImportColumn)

            tmpPOPaymentImportColumn = New DataColumn
            tmpPOPaymentImportColumn.ColumnName = "gPaymentAmount"
            tmpPOPaymentImportColumn.DataType = System.Type.GetType("System.Decimal")
            tmpPOPaymentImportTable.Columns.Add(tmpPOPaymentImportColumn)

            tmpPOPaymentImportColumn = New DataColumn
            tmpPOPaymentImportColumn.ColumnName = "gLiquidateAmount"
            tmpPOPaymentImportColumn.DataType = System.Type.GetType("System.Decimal")
            tmpPOPaymentImportTable.Columns.Add(tmpPOPaymentImportColumn)

            tmpPOPaymentImportColumn = New DataColumn
            tmpPOPaymentImportColumn.ColumnName = "gUseTax"
            tmpPOPaymentImportColumn.DataType = System.Type.GetType("System.String")
            tmpPOPaymentImportTable.Columns.Add(tmpPOPaymentImportColumn)

            tmpPOPaymentImportColumn = New DataColumn
            tmpPOPaymentImportColumn.ColumnName = "gFlag1099"
            tmpPOPaymentImportColumn.DataType = System.Type.GetType("System.String")
            tmpPOPaymentImportTable.Columns.Add(tmpPOPaymentImportColumn)

            tmpPOPaymentImportColumn = New DataColumn
            tmpPOPaymentImportColumn.ColumnName = "gDiscountFlag"
            tmpPOPaymentImportColumn.DataType = System.Type.GetType("System.String")
            tmpPOPaymentImportTable.Columns.Add(tmpPOPaymentImportColumn)

            tmpPOPaymentImportColumn = New DataColumn
            tmpPOPaymentImportColumn.ColumnName = "gDiscountPercent"
            tmpPOPaymentImportColumn.DataType = System.Type.GetType("System.Decimal")
            tmpPOPaymentImportTable.Columns.Add(tmpPOPaymentImportColumn)

            tmpPOPaymentImportColumn = New DataColumn
            tmpPOPaymentImportColumn.ColumnName = "gAddressNumber"
            tmpPOPaymentImportColumn.DataType = System.Type.GetType("System.Decimal")
            tmpPOPaymentImportTable.Columns.Add(tmpPOPaymentImportColumn)

            tmpPOPaymentImportColumn = New DataColumn
            tmpPOPaymentImportColumn.ColumnName = "gSeparateCheck"
            tmpPOPaymentImportColumn.DataType = System.Type.GetType("System.String")
            tmpPOPaymentImportTable.Columns.Add(tmpPOPaymentImportColumn)

            tmpPOPaymentImportColumn = New DataColumn
            tmpPOPaymentImportColumn.ColumnName = "gValidated"
            tmpPOPaymentImportColumn.DataType = System.Type.GetType("System.String")
            tmpPOPaymentImportTable.Columns.Add(tmpPOPaymentImportColumn)


            ' When nothing was processed, the table is still built with no rows, so the grid binds
            ' to an empty table rather than to Nothing.
            If returnData.TotalRecordsProcessed > 0 Then

                ' The row count comes from TotalRecordsProcessed and each row reads
                ' PoPaymentImportEntry at the same index. With 3 processed records, entries 0, 1
                ' and 2 are read.
                For index As Integer = 0 To returnData.TotalRecordsProcessed - 1

                    tmpPOPaymentImportTable_newRow = tmpPOPaymentImportTable.NewRow

                    Try

                        If savingData Then

                            ' After a post, no row is checked or marked "Y". Clicking Save again
                            ' would send no entries, and Save is disabled anyway by the line
                            ' below.
                            tmpPOPaymentImportTable_newRow("gCheckbox") = False
                            tmpPOPaymentImportTable_newRow("gValidated") = "N"
                            _CanSaveRecords = False

                            tmpMsg = String.Empty

                            tmpFirstMessage = True
                            ' A posted entry shows the fixed status text "Record Updated", and its
                            ' messages are not shown.
                            If returnData.PoPaymentImportEntry(index).Posted Then
                                tmpPOPaymentImportTable_newRow("gStatus") = "Record Updated"
                            Else
                                ' Messages are joined with a line break between them and none
                                ' before the first. Messages "A" and "B" give "A", a line break,
                                ' then "B".
                                For Each entryMsg In returnData.PoPaymentImportEntry(index).PostedMsgs
                                    If tmpFirstMessage Then
                                        tmpFirstMessage = False
                                    Else
                                        tmpMsg = tmpMsg & vbCrLf
                                    End If
                                    tmpMsg = tmpMsg & entryMsg.PoPaymentImportMsg
                                Next

                                tmpPOPaymentImportTable_newRow("gStatus") = tmpMsg
                            End If

                        Else

                            ' Only a validated entry is checked and marked "Y", which is the pair
                            ' SaveData looks for.
                            If returnData.PoPaymentImportEntry(index).Validated Then
                                tmpPOPaymentImportTable_newRow("gCheckbox") = True
                                tmpPOPaymentImportTable_newRow("gValidated") = "Y"
                                ' One validated entry is enough to enable Save. This branch never
                                ' sets the flag back to False.
                                _CanSaveRecords = True
                            Else
                                tmpPOPaymentImportTable_newRow("gCheckbox") = False
                                tmpPOPaymentImportTable_newRow("gValidated") = "N"
                            End If

                            tmpMsg = String.Empty

                            tmpFirstMessage = True

                            ' Validation messages are shown for every entry, validated or not,
                            ' joined the same way as the posting messages.
                            For Each entryMsg In returnData.PoPaymentImportEntry(index).ValidatedMsgs
                                If tmpFirstMessage Then
                                    tmpFirstMessage = False
                                Else
                                    tmpMsg = tmpMsg & vbCrLf
                                End If
                                tmpMsg = tmpMsg & entryMsg.PoPaymentImportMsg
                            Next

                            tmpPOPaymentImportTable_newRow("gStatus") = tmpMsg

                        End If

                        ' Data fields are copied from the result, not from the rows that were
                        ' sent. The dates go back into the text columns through ToMMDDCCYY, and
                        ' the text fields pass through RemoveEndSpace.
                        tmpPOPaymentImportTable_newRow("gPONumber") = returnData.PoPaymentImportEntry(index).PoNo
                        tmpPOPaymentImportTable_newRow("gAcctLine") = returnData.PoPaymentImportEntry(index).AcctLine
                        tmpPOPaymentImportTable_newRow("gPaymentType") = returnData.PoPaymentImportEntry(index).PaymentType.RemoveEndSpace
                        tmpPOPaymentImportTable_newRow("gInvoiceDate") = returnData.PoPaymentImportEntry(index).InvoiceDate.ToMMDDCCYY
                        tmpPOPaymentImportTable_newRow("gInvoiceDesc") = returnData.PoPaymentImportEntry(index).InvDescription.RemoveEndSpace
                        tmpPOPaymentImportTable_newRow("gPaymentDueDate") = returnData.PoPaymentImportEntry(index).PaymentDueDate.ToMMDDCCYY
                        tmpPOPaymentImportTable_newRow("gPaymentAmount") = returnData.PoPaymentImportEntry(index).PaymentAmt
                        tmpPOPaymentImportTable_newRow("gLiquidateAmount") = returnData.PoPaymentImportEntry(index).LiquidateAmt
                        tmpPOPaymentImportTable_newRow("gUseTax") = returnData.PoPaymentImportEntry(index).UseTaxFlag.RemoveEndSpace
                        tmpPOPaymentImportTable_newRow("gFlag1099") = returnData.PoPaymentImportEntry(index).Flag1099.RemoveEndSpace
                        tmpPOPaymentImportTable_newRow("gDiscountFlag") = returnData.PoPaymentImportEntry(index).DiscountFlag.RemoveEndSpace
                        tmpPOPaymentImportTable_newRow("gDiscountPercent") = returnData.PoPaymentImportEntry(index).DiscountPct
                        tmpPOPaymentImportTable_newRow("gAddressNumber") = returnData.PoPaymentImportEntry(index).AddressNo
                        tmpPOPaymentImportTable_newRow("gSeparateCheck") = returnData.PoPaymentImportEntry(index).SeparateCheckFlag.RemoveEndSpace

                    Catch ex As Exception
                        ' An exception while filling one row is written to the console, and the
                        ' loop goes on with the next index.
                        System.Console.WriteLine(ex)
                    End Try

                    ' The row is added even after an exception, carrying only the cells set before
                    ' it, so the row count still matches TotalRecordsProcessed.
                    tmpPOPaymentImportTable.Rows.Add(tmpPOPaymentImportTable_newRow)

                Next

            End If

            ' Marks the rebuilt rows unchanged before the table is added and bound.
            tmpPOPaymentImportTable.AcceptChanges()

            ' Added without a name, so it becomes "Table1", matching the DataMember the callers
            ' set.
            _RecordData_DataSet.Tables.Add(tmpPOPaymentImportTable)

        Catch ex As Exception
            ' On failure the DataSet is Nothing, but the callers still bind it. A later Verify or
            ' Save then fails when it reads Tables("Table1"), and its click handler reports the
            ' exception.
            _RecordData_DataSet = Nothing
        End Try


    End Sub

    ''' <summary>
    ''' Sets the status text without pumping messages, so it paints only when the UI thread is next
    ''' idle. SetFormDisplayStatus is used instead before blocking calls.
    ''' </summary>
    Private Sub DisplayStatus(ByVal msg As String)
        TELTANORStatusStripManager.setStatusMessage(Me, msg)
    End Sub

    ''' <summary>
    ''' Shows msg in the status strip of frm at once, before the long call that follows.
    ''' </summary>
    Private Sub SetFormDisplayStatus(ByVal frm As Form, ByVal msg As String)
        TELTANORStatusStripManager.setStatusMessage(frm, msg)
        ' Pumps pending messages so the status text paints before the caller blocks. Clicks
        ' waiting in the queue also run here.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Ends the edit of every row that still holds a proposed value, so that the grid's last
    ''' changes are in the dataset's rows before they are read.
    ''' </summary>
    Private Sub DataSetForceChangedRowsToUpdate(ByVal ds As DataSet)
        ' The DataSet can be Nothing after a failed rebuild. In that case there is nothing to
        ' commit.
        If ds Is Nothing Then Exit Sub
        For Each t As DataTable In ds.Tables
            For Each r As DataRow In t.Rows
                ' Only rows in edit hold a Proposed version. EndEdit moves it into the current
                ' values that the callers read with Row(...).
                If r.HasVersion(DataRowVersion.Proposed) Then r.EndEdit()
            Next
        Next
    End Sub

    ''' <summary>
    ''' Save can run only after an upload or Verify returned a validated entry. Both the menu item
    ''' and the toolbar button follow _CanSaveRecords together.
    ''' </summary>
    Private Sub EnableDisableFields()
        If _CanSaveRecords Then
            mnuSave.Enabled = True
            tsbSave.Enabled = True
        Else
            mnuSave.Enabled = False
            tsbSave.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Sets the tooltips and icons of the toolbar buttons and menu items. The icons are fetched by
    ''' key through GetTELTANORIcon and converted to bitmaps.
    ''' </summary>
    Private Sub SetupIcons()
        '' set up the icons & images

        ' Set Close menu and button
        mnuClose.ToolTipText = "Close this Form"
        mnuClose.Image = GetTELTANORIcon("icoEXITS24").ToBitmap

        'import
        mnuImport.ToolTipText = "Select File to Upload"
        mnuImport.Image = GetTELTANORIcon("icoQUICKADD24").ToBitmap

        mnuSave.ToolTipText = "Save"
        mnuSave.Image = GetTELTANORIcon("icoDISJ24").ToBitmap

        ' Set up Import button
        tsbImport.ToolTipText = "Import [F4]"
        tsbImport.Image = GetTELTANORIcon("icoQUICKADD24").ToBitmap

        ' Verify button
        tsbVerify.ToolTipText = "Verify Data [F7]"
        tsbVerify.Image = GetTELTANORIcon("icoCHECKSINGLE24").ToBitmap

        ' Set up Close button
        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = GetTELTANORIcon("icoEXITS24").ToBitmap

        ' Set up Save button
        tsbSave.ToolTipText = "Save [F9]"
        tsbSave.Image = GetTELTANORIcon("icoDISJ24").ToBitmap

        'toolbar refresh
        qcbBatchRefresh.Image = GetTELTANORIcon("icoREFRESH16").ToBitmap

        ' Sets up each menu item together with its matching toolbar button from one icon key.
        SetupMenuAndButton(PrintScreenMenuItem, tsbPrintScreen, "icoPRINTSCREEN24", "", Nothing)
        SetupMenuAndButton(tsmGridOutput, tsbGridOutput, "icoTABLE24", "", Nothing)

    End Sub

    ''' <summary>
    ''' Builds the caption from the title, the user's UserDiNo and the name in CurrentDistRecord.
    ''' </summary>
    Private Sub SetupFormTitle()
        Try
            SetupFormCaption(Me, "Import PO Payments", TELTANORClass.UserDiNo & " - " & CurrentDistRecord.Name, "Contoso/Suite")
        Catch
            ' Used when reading the record name throws, so the caption still shows UserDiNo with
            ' the placeholder "NO NAME".
            SetupFormCaption(Me, "Import PO Payments", TELTANORClass.UserDiNo & " - NO NAME", "Contoso/Suite")
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the status strip's progress panel and sets its value. _SSManager must already
    ''' exist, so this only works after Load.
    ''' </summary>
    Private Sub UpdateProgressBar(ByVal Percent As Integer, ByVal ProgressBarOn As Boolean)
        If ProgressBarOn = True Then
            Me._SSManager.ProgressbarPanel.Visible = True
        Else
            Me._SSManager.ProgressbarPanel.Visible = False
        End If
        ' The value is set even when the panel is being hidden, so it is already in place the next
        ' time the panel shows.
        Me._SSManager.ProgressbarPanel.Value = Percent
    End Sub

End Class
