' Runs the liability entry form's load and vendor handling. Load first gets the batch environment
' and fills the batch list, then sets toolbar, menu and grid state by mode, fills the warrant list
' and lays out the grid and splitter. After the layout it sets _loadFormDone, which grid
' value-change handling checks before acting. DisplayVendorData rebuilds the grid's use-tax
' choices from the vendor and tax rates. Toolbar clicks go to cmdCentral, with a guard against
' repeated saves. Account lookups start the lookup window and then run BackgroundWorker2.
Option Explicit On

Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI
Imports TELTANORSystem.GUIControls
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.Databases
Imports TELTANORSystem.XMLClass
Imports TELTANORSystem.XMLClass.Class_QSSXMLClass
Imports TELTANORSystem.SessionTracking

Partial Public Class frmLBInfo
    Inherits Form

#Region "Form Events"

    Private Sub frmLBInfo_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' The batch environment is fetched only when none is set, and the first entry of the
        ' server result is used. Any failure leaves it Nothing, and PopulateBatchesDropDown then
        ' runs with Nothing.
        If _currBatchEnvironment Is Nothing Then
            Try
                _currBatchEnvironment = GlobalServerCalls.GetBatchEnvironments(EntryPoint._MySocketProxy, New GlobalServerCalls.GetBatchEnvironmentParms(TELTANORClass.UserDiNo, TELTANORClass.UserYear, False))(0)
            Catch ex As Exception
                ' this should be harmless as this the most common case is that bce table does not exist or other issues doing nightly processing
                _currBatchEnvironment = Nothing
            End Try
        End If

        PopulateBatchesDropDown()

        ' The payment due date is cleared only in add mode, but it is locked in every mode, so the
        ' user can neither edit it nor tab into it.
        If _mode = DATA_FORM_MODE.ADD_MODE Then
            qdpPaymentDue.ClearDate()
        End If
        qdpPaymentDue.Enabled = False
        qdpPaymentDue.Editable = False
        qdpPaymentDue.DateTextBox.TabStop = False

        _originalLBData = _LBData

        Try
            ' Restores the saved column widths and form location and size. Any failure is ignored,
            ' so the designer defaults stay.
            SetupColumnsLocSize(Me, qgLB, _LBData.frmLBColumnWidths, _LBData.frmLBLocSize, Nothing, Nothing)
        Catch ex As Exception

        End Try

        Dim scrArea As Rectangle = Screen.PrimaryScreen.WorkingArea
        ' Keeps the form inside the primary screen's working area and passes the spare height and
        ' width left over.
        ValidateFormSizing(Me, MinimumSize.Width, MinimumSize.Height, 0, 0, scrArea.Width, scrArea.Height, scrArea.Height - Height, scrArea.Width - Width)

        _booCheckVendorNumber = False
        _IsOverrideMode = False

        SetUpStatusStrips()
        SplitContainer1.BringToFront()
        SetupIcons()

        EnableGrid()

        ToolTip1.SetToolTip(qgLB, "")

        'If entering screen via menu, clear class variables.
        Mode = _LBMode

        'Set cpfs or fiscal year labels appropriately.
        SetFY()

        ' Add mode shows no record navigation and lets the grid add and delete rows. It hides
        ' Change, Delete and Inspect and starts with an empty detail grid.
        If Mode = DATA_FORM_MODE.ADD_MODE Then
            DisplayExtraInfo("not supplied", "not supplied", "", "not supplied")
            lblAuditInfo.Visible = False
            qdpInvoiceDate.ClearDate()
            ' The invoice date is chosen by priority: a forced program date first, then the reused
            ' date if that preference is on, then the software date for the current fiscal year.
            If _BCUPDTUserSec.ProgramOptionForceDate Then
                qdpInvoiceDate.Enabled = False
                qdpInvoiceDate.Value = __GlobalSoftwareDate
            ElseIf _PrefReuseInvoiceDate Then
                qdpInvoiceDate.Value = ReuseInvoiceDate
            Else
                UpdateSoftwareDate(qdpInvoiceDate, _currFY)
            End If
            qdpPaymentDue.ClearDate()
            tsSeparator1.Visible = False
            tsbFirst.Visible = False
            tsbPrevious.Visible = False
            tsbNext.Visible = False
            tsbLast.Visible = False
            qgLB.Columns(0).Visible = True
            tsbDeleteRow.Enabled = True
            tsbDelete.Visible = False
            tsbChange.Visible = False
            tsbInspect.Visible = False
            qgLB.AllowAddNew = True
            qgLB.AllowUserToAddRows = True
            qgLB.AllowUserToDeleteRows = True
            'Command cmdPayement
            cmdPaymentInformation(Mode)
            ' Clearing the detail data before AddPVDetailDataToGrid makes the new entry start with
            ' no rows.
            _LBData._PVDetailData = Nothing
            _LBData.AddPVDetailDataToGrid()
            ShowLBDetailResults()
            SetAccountQ(0)
        Else
            ' Other modes open read-only. Saves and row deletion stay disabled, and Change and
            ' Delete are shown for the user to act on.
            lblAuditInfo.Visible = True
            qgLB.Columns(0).Visible = False
            tsbDeleteRow.Enabled = False
            tsbSaveandStay.Enabled = False
            tsbSaveandReturn.Enabled = False
            tsbDelete.Visible = True
            tsbChange.Visible = True
            tsbInspect.Enabled = False
            tsbInspect.Visible = True
            qgLB.AllowAddNew = False
            qgLB.AllowUserToAddRows = False
            qgLB.AllowUserToDeleteRows = False
            'Command cmdPayement
            cmdPaymentInformation(Mode)
            EnableDelete()
        End If

        ' Menu items copy the state of their toolbar buttons, so both ways in agree. This must
        ' follow the mode branch that set the buttons.
        FirstRecordMenuItem.Visible = tsbFirst.Visible
        PreviousRecordMenuItem.Visible = tsbPrevious.Visible
        NextRecordMenuItem.Visible = tsbNext.Visible
        LastRecordMenuItem.Visible = tsbLast.Visible
        ChangeMenuItem.Visible = tsbChange.Visible
        InspectMenuItem.Visible = tsbInspect.Visible
        SaveAndStayMenuItem.Enabled = tsbSaveandStay.Enabled
        SaveAndReturnMenuItem.Enabled = tsbSaveandReturn.Enabled
        InspectMenuItem.Enabled = tsbInspect.Enabled

        ' The ready flag is set before delegates are registered, so handlers that check it can act
        ' from here on.
        _ReadyToProcessData = True
        RegisterEventDelegates()

        ' The batch controls are used only when a batch environment is set. Otherwise they are
        ' hidden and the environment label is shown instead.
        If _BatchData.booEnvironmentSet Then
            GetOpenBatches()
        Else
            qcbBatchRefresh.Visible = _BatchData.booEnvironmentSet
            qcbBatchNumber.Visible = _BatchData.booEnvironmentSet
            qtbBatchNumber.Visible = _BatchData.booEnvironmentSet
        End If
        lblBatchEnvironment.Visible = Not _BatchData.booEnvironmentSet
        ChangeMenuItem.Enabled = tsbChange.Enabled


        GetUserSecurity()
        PopulateWarrantNumbers()

        'Set cpfs or fiscal year labels appropriately.
        SetFY()


        ' Add mode is skipped because its detail data was cleared above. In other modes, each
        ' distinct non-blank warrant number from the detail rows is added once.
        If Mode <> DATA_FORM_MODE.ADD_MODE AndAlso _LBData IsNot Nothing Then  'modGlobal._LBData is nothing when dataentry screen first run
            'do add warrant number
            For i As Integer = 0 To UBound(_LBData._PVDetailData)
                Dim warrantNo As String = ""
                warrantNo = _LBData._PVDetailData(i).PVDetail.ApdtWrNo
                If Not BlankStringValue(warrantNo) AndAlso Not qcbWarrantNo.Items.Contains(warrantNo) Then
                    qcbWarrantNo.Items.Add(warrantNo)
                End If
            Next
        End If

        ' "00000000" is always added if absent, so the list is never empty. Index 0 is then either
        ' the first warrant found or that entry.
        If Not qcbWarrantNo.Items.Contains("00000000") Then
            qcbWarrantNo.Items.Add("00000000")
        End If
        If qcbWarrantNo.Items.Count > 0 Then qcbWarrantNo.SelectedIndex = 0
        DisplayExtraInfo("not supplied", qcbWarrantNo.Text, "not supplied", "not supplied")

        Try
            With qgLB
                ' Widens the account column to fit its header text plus 10 pixels. For example, a
                ' text width of 80 and a column of 85 gives 90, while a column of 95 stays as it
                ' is. Errors are ignored.
                If Not .Columns Is Nothing AndAlso .Columns("colAcctNumber") IsNot Nothing Then
                    Dim intColIndex As Integer
                    intColIndex = .Columns("colAcctNumber").Index
                    Dim fnt As Font
                    fnt = .Columns(intColIndex).InheritedStyle.Font
                    Dim intAcctColWidth As Integer
                    intAcctColWidth = GetGridColumnHeaderTextWidth(qgLB, "", intColIndex, fnt, 0, "X"c)
                    If .Columns(intColIndex).Width < (intAcctColWidth + 10) Then
                        .Columns(intColIndex).Width = (intAcctColWidth + 10)
                    End If
                End If
            End With
        Catch ex As Exception

        End Try

        ' This sits outside the try block above, so it depends on the colAcctNumber column
        ' existing.
        SetupGridColumnHeaderAlignments(qgLB, qgLB.Columns("colAcctNumber").Index)

        ReloadAccountClassCombo(qacAccount)

        Me.Text = _FormCaption

        ' With a batch environment, the payment due label and date are placed just right of the
        ' batch info label, one after the other.
        If _BatchData.booEnvironmentSet Then
            qlPaymentDue.Left = UcBatchInfoLabel1.Left + UcBatchInfoLabel1.Width
            qdpPaymentDue.Left = qlPaymentDue.Left + qlPaymentDue.Width
        End If

        Try
            With SplitContainer1
                ' The split container stretches to 10 pixels above the lower status strip. For
                ' example, a strip top of 600 and a container top of 50 gives a height of 540. The
                ' fixed splitter sits below the vendor display and audit label, and the grid fills
                ' the rest of the lower panel under its toolbar.
                .Height = (_SSManager.LowerStatusStrip.Top - 10) - .Top
                .SplitterDistance = UcVendorDisplay1.Top + UcVendorDisplay1.Height + lblAuditInfo.Height
                .IsSplitterFixed = True
                qgLB.Location = New Point(0, tsGrid.Top + tsGrid.Height)
                qgLB.Size = New Size(.Panel2.Width, .Panel2.Height - qgLB.Top - 1)
            End With
        Catch ex As Exception

        End Try

        ' Set only after all of the above, so cell value changes made while loading do not
        ' recalculate use tax or mark the form dirty.
        _loadFormDone = True

        Try
            AddHandlersForTELTANORTextBoxKeyup(Me)
        Catch
        End Try

        _FormLoaded = True

        WindowMenu_Add(Me, "Liability", False)

    End Sub

    ''' <summary>
    ''' Pairs each menu item with its toolbar button under one icon. Buttons without a menu twin get
    ''' their image directly.
    ''' </summary>
    Private Sub SetupIcons()

        Icon = __AppIcon

        SetupMenuAndButtonAuto(ChangeMenuItem, tsbChange, "icoUP24", Nothing, Nothing)
        SetupMenuAndButtonAuto(InspectMenuItem, tsbInspect, "icoSEARCH224", Nothing, Nothing)
        SetupMenuAndButtonAuto(SaveAndReturnMenuItem, tsbSaveandReturn, "icoRETURN24", Nothing, Nothing)
        SetupMenuAndButtonAuto(SaveAndStayMenuItem, tsbSaveandStay, "icoFLOPPY24", Nothing, Nothing)
        SetupMenuAndButtonAuto(DeleteRecordMenuItem, tsbDelete, "icoDELETE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(PrintScreenMenuItem, tsbPrintScreen, "icoPRINTSCREEN24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_GridOutput, tsbGridOutput, "icoTABLE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_Instaprint, tsbInstaprint, "icoWRITE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(FirstRecordMenuItem, tsbFirst, "icoFIRST24", Nothing, Nothing)
        SetupMenuAndButtonAuto(PreviousRecordMenuItem, tsbPrevious, "icoPREVIOUS24", Nothing, Nothing)
        SetupMenuAndButtonAuto(NextRecordMenuItem, tsbNext, "icoNEXT24", Nothing, Nothing)
        SetupMenuAndButtonAuto(LastRecordMenuItem, tsbLast, "icoLAST24", Nothing, Nothing)
        SetupMenuAndButtonAuto(tsmAttachments, tsbAttachments, "icoFOLDER24", Nothing, Nothing)
        tsbStopVendorLookup.ToolTipText = "Stop Vendor Lookup"
        tsbStopVendorLookup.Image = GetTELTANORIcon("icoALARM24").ToBitmap
        tsbStopAccountLookup.ToolTipText = "Stop Account Lookup"
        tsbStopAccountLookup.Image = GetTELTANORIcon("icoALARM24").ToBitmap
        ExitMenuItem.Image = GetTELTANORIcon("icoKILLAPP24").ToBitmap
        tsbDeleteRow.Image = GetTELTANORIcon("icoDELETE24").ToBitmap
        qcbBatchRefresh.Image = GetTELTANORIcon("icoREFRESH16").ToBitmap
        cmsMessagePanel_Clear.Image = GetTELTANORIcon("icoERASE16").ToBitmap
        cmsMessagePanel_Copy.Image = GetTELTANORIcon("icoCOPY116").ToBitmap

        ' The Change and Delete tooltip texts are captured here, after setup, into STR_CHANGE and
        ' STR_DELETE.
        STR_CHANGE = tsbChange.ToolTipText
        STR_DELETE = tsbDelete.ToolTipText

    End Sub

#End Region

#Region "Form Level Variables"

    ''' <summary>
    ''' Both write-permission flags are read once, when the form instance is created.
    ''' </summary>
    Private _ApplicationWritable As Boolean = SystemSecurityManager.IsApplicationWritable()
    Private _NodeWritable As Boolean = SystemSecurityManager.IsNodeWritable("LB")

    Friend _ReadyToProcessData As Boolean = False

    Private _NeedASearch As Boolean = False

    Private _PVTable As New DataTable
    Private _IsProcessing As Boolean = False

    Private booAcctClassChange As Boolean = False  'indicates no need to remark 
    Private booPaymentChange As Boolean = False  'indicates no need to remark 

    'Need flag for exclusion process
    Private booAcctError As Boolean = False
    Private booAcctCheck As Boolean = False

    Private booFormLoaded As Boolean = False

    ''' <summary>
    ''' There are three range groups, each with a flag and three min/max pairs held as strings.
    ''' </summary>
    Private booRange1 As Boolean = False
    Private minRange11 As String = ""
    Private maxRange11 As String = ""
    Private minRange12 As String = ""
    Private maxRange12 As String = ""
    Private minRange13 As String = ""
    Private maxRange13 As String = ""

    Private booRange2 As Boolean = False
    Private minRange21 As String = ""
    Private maxRange21 As String = ""
    Private minRange22 As String = ""
    Private maxRange22 As String = ""
    Private minRange23 As String = ""
    Private maxRange23 As String = ""

    Private booRange3 As Boolean = False
    Private minRange31 As String = ""
    Private maxRange31 As String = ""
    Private minRange32 As String = ""
    Private maxRange32 As String = ""
    Private minRange33 As String = ""
    Private maxRange33 As String = ""

    Private booLocalUseValidation As Boolean = False

    Dim _loadFormDone As Boolean = False      'Allows various routines to disable themselves until load is done
    Dim _FormIsClosing As Boolean = False     'Allows various routines to disable themselves as form is closing


    Private _KeepMsg As Boolean = False

    Dim _isDirty As Boolean = False
    ''' <summary>
    ''' Cleared on the first Save click in tsPVInfo_ItemClicked, so further save clicks are ignored
    ''' until something sets it again.
    ''' </summary>
    Private _SaveEnabled As Boolean = True

    ''' <summary>
    ''' The trailing space is kept. Load assigns this caption to the form text.
    ''' </summary>
    Private _FormCaption As String = "Liability "

    Private OpenDeleteReason As String = ""

    Friend _AutonumberOn As Boolean = False

    Private COLACCTLOOKUPINDEX As Integer = 0
#End Region

    ''' <summary>
    ''' SetFY and the invoice date run here, before Load. The attachment buttons are enabled only
    ''' when the module's attachment access allows it.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        'Set global data GLDSYS District for GL Lookup
        qgLB.GlobalGLDSYSDistrict = objDistrict

        'Setfy made global because single Module dll was having problems setting cpfs labels.
        SetFY()
        ' Load may later replace this default invoice date with a forced or reused date in add
        ' mode.
        UpdateSoftwareDate(qdpInvoiceDate, _currFY)

        Dim moduleAccess As AttachmentsManager.AttachmentAccess = AttachmentsManager.GetAttachmentAccessForModule("LB")
        tsbAttachments.Enabled = moduleAccess.HasAccess
        tsmAttachments.Enabled = moduleAccess.HasAccess

    End Sub

    ''' <summary>
    ''' Fills the batch list for the current environment and year, widens its drop-down and binds it
    ''' to the batch info label. It then selects strBatchNumber.
    ''' </summary>
    Private Sub PopulateBatchesDropDown()

        modGlobal.PopulateBatchesDropDown(qcbBatchNumber, _currBatchEnvironment, UserYear, True, "")
        SetDroppedWidth(qcbBatchNumber, True)
        UcBatchInfoLabel1.SetBatchCombo(qcbBatchNumber, "LB", True)
        SetLefts()
        SelectItemByString(qcbBatchNumber, strBatchNumber, True, True, -1)
        ' The change handler is called directly, so dependent state updates even when the
        ' selection did not change.
        qcbBatchNumber_SelectedIndexChanged(Nothing, New System.EventArgs())

    End Sub

    ''' <summary>
    ''' Shows vendor-derived data. With no vendor record it resets the extra info, reports the
    ''' vendor as not found, closes progress and stops.
    ''' </summary>
    Private Sub DisplayVendorData()

        If CurrVendorRecord Is Nothing OrElse CurrVendorRecord.HasValue = False Then
            DisplayExtraInfo("", "not supplied", "not supplied", "not supplied")
            DisplayStatus("Vendor not found")
            CloseProgress()
            Exit Sub
        End If

        With CurrVendorRecord.Value

            ' The vendor's discount percent is filled in only for new entries, so edits keep their
            ' stored discount.
            If Mode = DATA_FORM_MODE.ADD_MODE Then qtbDiscount.Text = Format(UcVendorDisplay1.VendorDiscountPct, STR_00)
            Dim useTaxColumn As DataGridViewComboBoxColumn = CType(qgLB.Columns(qgLB.Columns("colUseTax").Index), DataGridViewComboBoxColumn)
            ' The use-tax choices are rebuilt on each call: "N", then the default "Y" rate, then
            ' rates 1 and 2 only when they are above zero.
            useTaxColumn.Items.Clear()
            useTaxColumn.Items.Add("N")

            If BlankStringValue(gDefaultTaxRate) Then
                useTaxColumn.Items.Add("Y - 0.000")
            Else
                ' The default rate is read as two digits, a point, then the last three digits. For
                ' example, "07250" becomes "07.250", then CDec gives 7.25, shown as "Y - 7.25". A
                ' blank rate shows "Y - 0.000".
                useTaxColumn.Items.Add("Y - " & CStr(CDec(Strings.Left(gDefaultTaxRate, 2) & "." & Strings.Right(gDefaultTaxRate, 3))))
            End If
            Try
                Application.DoEvents()

                ' A revolving cash vendor is refused outside inspect mode. The choices then stay
                ' at "N" and the default "Y".
                If .VendorType = "RC" AndAlso Mode <> DATA_FORM_MODE.INSPECT_MODE Then
                    DisplayStatus("Cannot add revolving cash vendor.  Please choose another vendor.")
                Else
                    GetUseTax()

                    If (_UseTax1 > 0) Then useTaxColumn.Items.Add("1 - " & Format(_UseTax1, STR_00))
                    If (_UseTax2 > 0) Then useTaxColumn.Items.Add("2 - " & Format(_UseTax2, STR_00))

                    With qgLB
                        ' Each row that has an account is reset to use tax "N", and its account is
                        ' loaded into qacAccount.
                        For iX As Int32 = 0 To .RowCount - 1
                            If .GetCellValue(.Columns("colAcctNumber").Index, iX) IsNot Nothing AndAlso .GetCellValue(.Columns("colAcctNumber").Index, iX) IsNot DBNull.Value Then
                                .SetCellValue(.Columns("colUseTax").Index, iX, "N")  'change to default - 'N'
                                Dim strAcct As String = .GetCellValue(.Columns("colAcctNumber").Index, iX).ToString
                                qacAccount.Text = strAcct
                                BlankStringValue(qacAccount.ClipText)
                            End If
                        Next

                    End With
                    CloseProgress()
                End If
            Catch ex As Exception
                ' Errors here are only written to the console, and the extra info and tax ID steps
                ' still run.
                Console.WriteLine(ex.Message)
            End Try

            ' The extra info is reset first. The tax ID replaces it only when the server says to
            ' show it.
            DisplayExtraInfo("", "not supplied", "not supplied", "not supplied")


            If CurrVendorRecord IsNot Nothing Then
                Dim taxIdInfo As GlobalServerCalls.TaxIDDisplayInfo = GlobalServerCalls.GetTaxIDDisplayInfo(EntryPoint._MySocketProxy, New GlobalServerCalls.TaxIDDisplayInfoRequestBuffer(UserDiNo, CurrVendorRecord))
                If taxIdInfo IsNot Nothing AndAlso taxIdInfo.ShowTaxID = True Then
                    DisplayExtraInfo(taxIdInfo.TaxID, "not supplied", "not supplied", "not supplied")
                End If
            End If

        End With


    End Sub

    ''' <summary>
    ''' A first Save click turns _SaveEnabled off before dispatching, so a repeated Save click exits
    ''' early. Every other item goes straight to cmdCentral by its text.
    ''' </summary>
    Private Sub tsPVInfo_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles tsPVInfo.ItemClicked
        Dim btnToolbarButton As ToolStripButton = TryCast(e.ClickedItem, ToolStripButton)
        If btnToolbarButton IsNot Nothing Then
            If btnToolbarButton.Equals(tsbSaveandReturn) OrElse btnToolbarButton.Equals(tsbSaveandStay) Then
                If Not _SaveEnabled Then
                    Exit Sub
                End If
                _SaveEnabled = False
            End If
        End If
        cmdCentral(e.ClickedItem.Text)
    End Sub

    ''' <summary>
    ''' Clicking any column other than 1 on a row whose column 1 is empty moves the current cell
    ''' back to column 1. Any exception, such as from a cell with no value, is ignored.
    ''' </summary>
    Private Sub qgLB_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles qgLB.CellClick
        Try
            If qgLB.CurrentCell.ColumnIndex <> 1 Then
                If qgLB.CurrentRow.Cells(1).Value.ToString.Length = 0 Then
                    qgLB.CurrentCell = qgLB.Rows(qgLB.GetCurrentRow).Cells(1)
                End If
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' An account lookup opens only from the lookup column and only with a valid vendor. Wait
    ''' cursors are shown while the lookup starts.
    ''' </summary>
    Private Sub qgLB_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles qgLB.CellContentClick
        If qgLB.ColIndex = qgLB.Columns("colAcctLookup").Index AndAlso UcVendorDisplay1.IsVendorValid Then
            Cursor.Current = Cursors.WaitCursor
            _SSManager.MessagePanel.Visible = True
            DisplayStatus("Loading account lookup")
            Me.Cursor = Cursors.WaitCursor
            qgLB.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            GLLookupWrapper.DontReturnAcct = False
            GLLookupWrapper.SessionID = SessionID

            ' The district and year are padded to two digits. For example, district 3 and year 7
            ' give the data name "AccountEntryList0307".
            GLLookupWrapper.UserDI = String.Format("{0:00}", CInt(objDistrict.No))
            GLLookupWrapper.UserYR = String.Format("{0:00}", CInt(UserYear))
            GLLookupWrapper.UserSite = UserSite
            GLLookupWrapper.DATAName = "AccountEntryList" & String.Format("{0:00}", CInt(objDistrict.No)) & String.Format("{0:00}", CInt(UserYear))

            Dim intReturnCode As Integer
            Try
                intReturnCode = GLLookupWrapper.InitLookup()
            Catch ex As Exception
                ' A startup exception is given the same code as a cancel, so it ends quietly. Any
                ' other non-zero code means the lookup is already open.
                intReturnCode = 12321
            End Try

            If intReturnCode = 12321 Then
                DisplayStatus("Account Lookup cancelled")
                Me.Cursor = Cursors.Default
                qgLB.Cursor = Cursors.Default
                Exit Sub
            ElseIf intReturnCode <> 0 Then
                MsgBox("QSSGLAccountLookup is currently in use - Please close current QSSGLAccountLookup screen")
                Me.Cursor = Cursors.Default
                qgLB.Cursor = Cursors.Default
                Exit Sub
            End If
            _SSManager.clearStatusMessage()
            ' A DBNull account opens the lookup with no starting account. Otherwise the cell's
            ' account is passed in.
            If (qgLB.GetCellValue(qgLB.Columns("colAcctNumber").Index, qgLB.GetCurrentRow()) Is DBNull.Value) Then
                GLLookupWrapper.ShowLookUp(Nothing)
            Else
                GLLookupWrapper.ShowLookUp(CStr(qgLB.GetCellValue(qgLB.Columns("colAcctNumber").Index, qgLB.GetCurrentRow())))
            End If
            tsbStopAccountLookup.Visible = True
            ' The stop button is shown, and the worker starts only if it is not already running.
            If Not BackgroundWorker2.IsBusy Then BackgroundWorker2.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Before load is done, changes are ignored. Afterwards, payment or use-tax edits recalculate
    ''' the use-tax amount, and any edit marks the form dirty.
    ''' </summary>
    Private Sub qgLB_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles qgLB.CellValueChanged
        If _loadFormDone = True Then
            If e.ColumnIndex = qgLB.Columns("colPayment").Index Then
                CalculateUseTaxAmt()
            ElseIf e.ColumnIndex = qgLB.Columns("colUseTax").Index Then
                CalculateUseTaxAmt()
            End If
            SetDirtyFlag()
        End If
    End Sub

End Class
