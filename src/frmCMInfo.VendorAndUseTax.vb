' Handles vendor and use-tax entry on the CM form. A vendor lookup is opened and polled on
' BackgroundWorker1, and the vendor number it returns is passed back to the UI thread through
' UpdateVendor and UpdateText, after which DisplayVendorData rebuilds the grid's use-tax choices.
' Editing a row's payment or use-tax cell recomputes its use-tax amount through CalculateUseTaxAmt
' and ComputeUTax, which share the _uAmount and _uTrate fields with GetAPYUTXSecurity. The grid's
' account lookup button works the same way as the vendor lookup and starts BackgroundWorker2 once
' the lookup opens. Toolbar clicks go to cmdCentral, except that the save buttons are held back
' unless saving is enabled.
Option Strict Off
Option Explicit On

Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.TELTANORNetBase
Imports System.Threading
Imports TELTANORSystem.Databases
Imports TELTANORSystem.TELTANORNetControlsAPI
Imports TELTANORSystem.PASUtils
Imports CybeLia.GlobalServerCalls

Partial Public Class frmCMInfo
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Pairs each menu item with its toolbar button so both show the same icon, then sets the
	''' images and tooltips of the items that have no menu partner.
	''' </summary>
	Private Sub SetupIcons()
        Me.Icon = __AppIcon
        SetupMenuAndButtonAuto(ChangeMenuItem, tsbChange, "icoUP24", Nothing, Nothing)
        SetupMenuAndButtonAuto(DeleteRecordMenuItem, tsbDelete, "icoDELETE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(InspectMenuItem, tsbInspect, "icoSEARCH224", Nothing, Nothing)
        SetupMenuAndButtonAuto(SaveAndReturnMenuItem, tsbSaveandReturn, "icoRETURN24", Nothing, Nothing)
        SetupMenuAndButtonAuto(SaveAndStayMenuItem, tsbSaveandStay, "icoFLOPPY24", Nothing, Nothing)
        SetupMenuAndButtonAuto(PrintScreenMenuItem, tsbPrintScreen, "icoPRINTSCREEN24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_GridOutput, tsbGridOutput, "icoTABLE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_Instaprint, tsbInstaprint, "icoWRITE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(FirstRecordMenuItem, tsbFirst, "icoFIRST24", Nothing, Nothing)
        SetupMenuAndButtonAuto(PreviousRecordMenuItem, tsbPrevious, "icoPREVIOUS24", Nothing, Nothing)
        SetupMenuAndButtonAuto(NextRecordMenuItem, tsbNext, "icoNEXT24", Nothing, Nothing)
        SetupMenuAndButtonAuto(LastRecordMenuItem, tsbLast, "icoLAST24", Nothing, Nothing)
        SetupMenuAndButtonAuto(tsmAdd, tsbAdd, "icoCREATE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(tsmAddFrom, tsbAddFrom, "icoADDROW24", Nothing, Nothing)
        SetupMenuAndButtonAuto(tsmAttachments, tsbAttachments, "icoFOLDER24", Nothing, Nothing)
        tsbDeleteRow.Image = TELTANORGlobal.GetTELTANORIcon("icoDELETE16").ToBitmap()
        ExitMenuItem.Image = TELTANORGlobal.GetTELTANORIcon("icoKILLAPP16").ToBitmap()
        tsbStopVendorLookup.ToolTipText = "Stop Vendor Lookup"
        tsbStopVendorLookup.Image = TELTANORGlobal.GetTELTANORIcon("icoALARM24").ToBitmap
        tsbStopAccountLookup.ToolTipText = "Stop Account Lookup"
        tsbStopAccountLookup.Image = TELTANORGlobal.GetTELTANORIcon("icoALARM24").ToBitmap
        qcbBatchRefresh.Image = TELTANORGlobal.GetTELTANORIcon("icoREFRESH16").ToBitmap
        cmsMessagePanel_Clear.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap
        cmsMessagePanel_Copy.Image = TELTANORGlobal.GetTELTANORIcon("icoCOPY124").ToBitmap
        ' Keeps the Change and Delete tooltip texts, as they stand once setup is done, in
        ' STR_CHANGE and STR_DELETE.
        STR_CHANGE = tsbChange.ToolTipText
        STR_DELETE = tsbDelete.ToolTipText
	End Sub
	Public Sub New()
		InitializeComponent()

        ' This must run after InitializeComponent, because qgCM only exists once the designer code
        ' has run.
        qgCM.GlobalGLDSYSDistrict = objDistrict

        ' Attachments are enabled or disabled together on the toolbar and the menu, based on the
        ' access granted for the "CM" module.
        Dim moduleAccess As AttachmentsManager.AttachmentAccess = AttachmentsManager.GetAttachmentAccessForModule("CM")
        tsbAttachments.Enabled = moduleAccess.HasAccess
        tsmAttachments.Enabled = moduleAccess.HasAccess
	End Sub
	''' <summary>
	''' These are field initializers, so they are read once for each form instance before the rest
	''' of New runs, and they do not follow later security changes.
	''' </summary>
	Private _ApplicationWritable As Boolean = SystemSecurityManager.IsApplicationWritable
	Private _NodeWritable As Boolean = SystemSecurityManager.IsNodeWritable("CM")

    Private _NeedASearch As Boolean = False
    Private _PVTable As New DataTable

	Private _BudgetTypeFlagCM As String = "W" 'options are "W" for warn; "B" for block (may not be exceeded); "N" for no check to be run
	Private _IsProcessing As Boolean = False
	
	Private booAcctClassChange As Boolean = False
	Private booPaymentChange As Boolean = False
	Private booAcctError As Boolean = False
	Private booAcctCheck As Boolean = False
	Private booFormLoaded As Boolean = False
	
	''' <summary>
	''' Each of the three range sets has a flag and three min/max string pairs, and all of them
	''' start blank or False.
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
	
	''' <summary>
	''' Opens the shared vendor lookup and, if it opened, starts the worker that waits for the
	''' vendor the user picks.
	''' </summary>
	Private Sub qcbVendorLookup_Click(sender As System.Object, e As System.EventArgs) 
        Try
            DisplayStatus("Loading vendor lookup")
            _SSManager.MessagePanel.Visible = True
            Cursor.Current = Cursors.WaitCursor

            DisplayStatus("Loading vendor lookup")
            Application.DoEvents()
            ' The lookup is given the session, port, district, year and site of the current user
            ' before InitLookup is called.
            VendorLookupWrapper.SessionID = TELTANORClass.SessionID
            VendorLookupWrapper.VendorServerPort = TELTANORClass.Port
            VendorLookupWrapper.UserDI = TELTANORClass.UserDiNo
            VendorLookupWrapper.UserYR = TELTANORClass.UserYear
            VendorLookupWrapper.UserSite = TELTANORClass.UserSite
            VendorLookupWrapper.DATAName = "VendorList0"
            VendorLookupWrapper.DontReturnVendor = False
            VendorLookupWrapper.VendorMaint = False
            _SSManager.ProgressbarPanel.Style = ProgressBarStyle.Marquee

            Dim intReturnCode As Integer
            ' Any exception from InitLookup is mapped to the same code as a cancel, so a failed
            ' start only shows "Vendor Lookup cancelled".
            Try
                intReturnCode = VendorLookupWrapper.InitLookup
            Catch ex As Exception
                intReturnCode = 12321
            End Try

            If intReturnCode = 12321 Then
                DisplayStatus("Vendor Lookup cancelled")
            ElseIf intReturnCode <> 0 Then
                MsgBox("TELTANORVendorLookup is currently in use - Please close current TELTANORVendorLookup screen")
            Else
                _SSManager.clearStatusMessage()
                VendorLookupWrapper.ShowLookUp(Nothing)
                ' The worker is started only when it is idle, so only one poller waits on
                ' VendorReturned at a time.
                If Not Me.BackgroundWorker1.IsBusy Then
                    BackgroundWorker1.RunWorkerAsync()
                End If
                Cursor.Current = Cursors.Default
            End If

        Catch ex As Exception
            DisplayStatus("Error loading vendor lookup")
            _SSManager.MessagePanel.Visible = False
            Cursor.Current = Cursors.Default
        End Try
	End Sub
	''' <summary>
	''' Updates vendor name/address
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks>Threading for Vendor lookup</remarks>
	Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
		' Runs on a worker thread. It checks VendorReturned every 100 ms until the value is
		' non-blank, so the loop ends only after the lookup returns some vendor text.
		Dim strLTReturn As String = ""
		
		Do While strLTReturn.Trim.Length <= 0
            strLTReturn = VendorLookupWrapper.VendorReturned
            Threading.Thread.Sleep(100)
		Loop

        If UcVendorDisplay1.Editable Then
            UpdateVendor(strLTReturn)
        End If
	End Sub
	''' <summary>
	''' Updates vendor name/address
	''' </summary>
	''' <param name="VendorNumber"></param>
	''' <remarks>call back from Lookuphandler for treading</remarks>
	Private Sub UpdateVendor(ByVal VendorNumber As String)
		' BeginInvoke queues UpdateText to run on the form's UI thread, because the worker thread
		' that calls this method must not touch the controls directly.
		Me.BeginInvoke(New UpdateVendorText(AddressOf UpdateText), New Object() {VendorNumber}) 
		Application.DoEvents()
	End Sub
	''' <summary>
	''' Updates vendor name/address
	''' </summary>
	''' <param name="VendorNumber"></param>
	''' <remarks>Threading for Vendor lookup</remarks>
	Private Sub UpdateText(ByVal VendorNumber As String)
        ' Takes characters 3 to 8 of the returned text as the vendor number, so a returned value
        ' of "AB123456XYZ" sets "123456".
        UcVendorDisplay1.VendorNumber = Mid(VendorNumber, 3, 6)
        _ReadyToProcessData = True
        DisplayVendorData()
		' The grid can be edited only when the vendor that was just loaded is valid.
		qgCM.Editable = VendorValid
        qgCM.Enabled = VendorValid

	End Sub
    Private Sub DisplayVendorData()

        ' With no vendor record, the placeholders are shown and the progress display is closed,
        ' and the use-tax choices are left as they were.
        If CurrVendorRecord Is Nothing Then
            DisplayExtraInfo("", "not supplied", "not supplied", "not supplied")
            DisplayStatus("Vendor not found")
            TELTANORGlobal.CloseProgress()
            Exit Sub
        End If
        Dim objVend As D_AP_INFO = CurrVendorRecord.Value

        Dim useTaxColumn As DataGridViewComboBoxColumn = CType(qgCM.Columns.Item(qgCM.Columns.Item("colUseTax").Index), DataGridViewComboBoxColumn)
        ' The combo list is cleared first so that picking a vendor again does not add duplicate
        ' choices.
        useTaxColumn.Items.Clear()
        useTaxColumn.Items.Add("N")
        If BlankStringValue(gDefaultTaxRate) = True Then
            useTaxColumn.Items.Add("Y - 0.000")
        Else
            ' The stored default rate is split into two whole digits and three decimals, so
            ' "07250" becomes "Y - 7.25".
            useTaxColumn.Items.Add("Y - " & CDec(Microsoft.VisualBasic.Left(gDefaultTaxRate, 2) & "." & Microsoft.VisualBasic.Right(gDefaultTaxRate, 3)))
        End If

        ' An invalid vendor stops the refresh here, except in search mode, where the rest of the
        ' method still runs.
        If UcVendorDisplay1.IsVendorValid = False Then
            DisplayStatus(UcVendorDisplay1.InValidReason)
            If Mode <> DATA_FORM_MODE.SEARCH_MODE Then
                Exit Sub
            End If
        End If

        Try

            Application.DoEvents()

            ' GetUseTax fills _UseTax1 and _UseTax2, and a "1 -" or "2 -" choice is added only
            ' when the matching rate is above zero.
            GetUseTax()
            If _UseTax1 > 0 Then
                If Not useTaxColumn Is Nothing Then useTaxColumn.Items.Add("1 - " & Format(_UseTax1, STR_00))
            End If
            If _UseTax2 > 0 Then
                If Not useTaxColumn Is Nothing Then useTaxColumn.Items.Add("2 - " & Format(_UseTax2, STR_00))
            End If

            'fix up the grid so default values displayed properly
            TELTANORGlobal.CloseProgress()
            ' Every existing line is reset to "N", because the old choices may no longer be in the
            ' rebuilt list.
            For j As Integer = 0 To qgCM.RowCount - 1
                ' The row for adding is no line: entering it would make one (qgCM_CellEnter presets and commits it).
                If qgCM.Rows(j).IsNewRow Then Exit For
                qgCM.SetCellValue(qgCM.Columns.Item("colUseTax").Index, j, "N")
                qgCM.GotoCell(j, qgCM.Columns("col1099").Index, False)
            Next

            ' The tax ID placeholder is shown first and is replaced only when the server says the
            ' tax ID may be shown.
            DisplayExtraInfo("", "not supplied", "not supplied", "not supplied")

            If Not CurrVendorRecord Is Nothing Then
                Dim taxIdInfo As TaxIDDisplayInfo = GetTaxIDDisplayInfo(_MySocketProxy, New TaxIDDisplayInfoRequestBuffer(TELTANORClass.UserDiNo, CurrVendorRecord))
                If taxIdInfo IsNot Nothing AndAlso taxIdInfo.ShowTaxID Then
                    DisplayExtraInfo(taxIdInfo.TaxID, "not supplied", "not supplied", "not supplied")
                End If
            End If
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            DisplayStatus("Error loading vendor tax information: " & ex.Message)
        End Try

    End Sub
	
	''' <summary>
	''' Items that are not buttons, and any button other than the two save buttons, are always
	''' passed on to cmdCentral. The save buttons are passed on only while _SaveEnabled is True.
	''' </summary>
	Private Sub tsPVInfo_ItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsPVInfo.ItemClicked
		
		'Central administration of tsPVInfo Clicking, delegating the work to the CMDCentral sub
        Dim clickedButton As ToolStripButton = TryCast(e.ClickedItem, ToolStripButton)

        If (clickedButton Is Nothing OrElse
            ((Not clickedButton.Equals(tsbSaveandReturn) AndAlso
              Not clickedButton.Equals(tsbSaveandStay)) OrElse
              _SaveEnabled)) Then
            cmdCentral(e.ClickedItem.Text)
        End If
	End Sub
	
	Private Sub qgCM_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgCM.CellClick
		
		'prevent user from setting active cell other than first column
		'if current row's first column is empty
		Try
            ' A cell whose Value is Nothing makes ToString throw, and the Catch below swallows
            ' that, so the click then goes through unchanged.
            If qgCM.CurrentCell.ColumnIndex <> COLI_ACCTNUMBER AndAlso qgCM.CurrentRow.Cells(COLI_ACCTNUMBER).Value.ToString.Length() = 0 Then
                qgCM.CurrentCell = qgCM.Rows(qgCM.GetCurrentRow()).Cells(COLI_ACCTNUMBER)
            End If
		Catch
			'it's ok to fail sometimes
			'keep on going
		End Try
		
	End Sub
	
    Private Sub qgCM_CellContentClick(ByVal sender As Object, e As DataGridViewCellEventArgs) Handles qgCM.CellContentClick
        ' Reacts only to clicks in the account lookup column, and only while the vendor is valid.
        If qgCM.ColIndex = qgCM.Columns.Item("colAcctLookup").Index Then
            If VendorValid Then
                Cursor.Current = Cursors.WaitCursor
                _SSManager.MessagePanel.Visible = True
                DisplayStatus("Loading account lookup")
                Me.Cursor = Cursors.WaitCursor
                Me.qgCM.Cursor = Cursors.WaitCursor

                Application.DoEvents()

                GLLookupWrapper.DontReturnAcct = False
                GLLookupWrapper.SessionID = TELTANORClass.SessionID
                ' District and year are padded to two digits, so district 3 and year 24 give the
                ' data name "AccountEntryList0324".
                GLLookupWrapper.UserDI = String.Format("{0:00}", CInt(objDistrict.No))
                GLLookupWrapper.UserYR = String.Format("{0:00}", CInt(TELTANORClass.UserYear))
                GLLookupWrapper.UserSite = TELTANORClass.UserSite
                GLLookupWrapper.DATAName = "AccountEntryList" & String.Format("{0:00}", CInt(objDistrict.No)) & String.Format("{0:00}", CInt(TELTANORClass.UserYear))

                Dim intReturnCode As Integer
                Try
                    intReturnCode = GLLookupWrapper.InitLookup
                Catch ex As Exception
                    intReturnCode = 12321
                End Try

                If intReturnCode = 12321 Then
                    DisplayStatus("Account Lookup cancelled")
                    Me.Cursor = Cursors.Default
                    Me.qgCM.Cursor = Cursors.Default
                ElseIf intReturnCode <> 0 Then
                    MsgBox("QSSGLAccountLookup is currently in use - Please close current QSSGLAccountLookup screen")
                    Me.Cursor = Cursors.Default
                    Me.qgCM.Cursor = Cursors.Default
                Else
                    _SSManager.clearStatusMessage()
                    ' An empty account cell opens the lookup with no starting value. Otherwise the
                    ' lookup is given the account already typed.
                    If Me.qgCM.GetCellValue(Me.qgCM.Columns.Item("colAcctNumber").Index, qgCM.GetCurrentRow) Is System.DBNull.Value Then
                        GLLookupWrapper.ShowLookUp(Nothing)
                    Else
                        GLLookupWrapper.ShowLookUp(Me.qgCM.GetCellValue(Me.qgCM.Columns.Item("colAcctNumber").Index, qgCM.GetCurrentRow))
                    End If

                    tsbStopAccountLookup.Visible = True
                    If Not Me.BackgroundWorker2.IsBusy Then
                        BackgroundWorker2.RunWorkerAsync()
                    End If
                End If
            End If
        End If
    End Sub
	
	Private Sub qgCM_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles qgCM.CellValueChanged
        ' Nothing happens until the form has finished loading, so values set while loading neither
        ' trigger the tax calculation nor mark the form dirty.
        If _loadFormDone Then

            If e.ColumnIndex = qgCM.Columns.Item("colPayment").Index Then
                CalculateUseTaxAmt(e.RowIndex)
            ElseIf e.ColumnIndex = qgCM.Columns.Item("colUseTax").Index Then
                CalculateUseTaxAmt(e.RowIndex)
            End If

            ' Changes made in search mode are search criteria, so they do not set the dirty flag.
            If Mode <> DATA_FORM_MODE.SEARCH_MODE Then SetDirtyFlag()
        End If
	End Sub
    ''' <summary>
    ''' Recomputes one row's use-tax amount from its payment and use-tax choice. Indexes outside the
    ''' grid are ignored, and a DBNull use-tax cell leaves the amount unchanged.
    ''' </summary>
    Private Sub CalculateUseTaxAmt(ByVal RowIndex As Integer)

        If RowIndex < 0 OrElse RowIndex > qgCM.RowCount - 1 Then
            Return
        End If

        Dim ldepamt As Decimal = 0
        Decimal.TryParse(Convert.ToString(qgCM.Rows(RowIndex).Cells.Item(qgCM.Columns.Item("colPayment").Index).Value), ldepamt)

        If Not qgCM.Rows(RowIndex).Cells.Item(qgCM.Columns.Item("colUseTax").Index).Value Is DBNull.Value Then
            GetUseTax()

            Dim udtl As New TELTANORSystem.Databases.GLDSYS.D_AP_DETAIL("")
            Try
                ' Only the first character of the choice is used as the flag, so "1 - 5.00" gives
                ' "1". An empty value makes Substring throw, and the catch below then blanks the
                ' amount.
                udtl.ApdtUFlag = qgCM.Rows(RowIndex).Cells.Item(qgCM.Columns.Item("colUseTax").Index).Value.ToString.Substring(0, 1)
                ' A missing or DBNull payment counts as zero, which gives a use-tax amount of
                ' zero.
                If qgCM.Rows(RowIndex).Cells.Item(qgCM.Columns.Item("colPayment").Index).Value Is Nothing OrElse qgCM.Rows(RowIndex).Cells.Item(qgCM.Columns.Item("colPayment").Index).Value Is DBNull.Value Then
                    udtl.ApdtAmount = 0
                Else
                    udtl.ApdtAmount = CType(qgCM.Rows(RowIndex).Cells.Item(qgCM.Columns.Item("colPayment").Index).Value, Double)
                End If
                ComputeUTax(udtl)
                _uAmount = udtl.ApdtUAmount
                _uTrate = udtl.ApdtUTrate
                ' The amount is shown with two decimals, so 9.77995 is displayed as "9.78".
                qgCM.Rows(RowIndex).Cells.Item(qgCM.Columns.Item("colUseTaxAmt").Index).Value = String.Format("{0:##0.00}", _uAmount)
            Catch ex As Exception
                qgCM.Rows(RowIndex).Cells.Item(qgCM.Columns.Item("colUseTaxAmt").Index).Value = String.Empty
                DisplayStatus("Error calculating use tax: " & ex.Message)
            End Try

        End If

    End Sub
	
	
    ''' <summary>
    ''' Reads the APYUTX security setting and recomputes the current row's amount from the _uTrate
    ''' left by the last ComputeUTax call.
    ''' </summary>
    Private Sub GetAPYUTXSecurity()
        _APYUTXUserSec.LoadUserSecAPYUTX(TELTANORClass.ProcessRequestForUSERSEC("APYUTX", 1, 70))
        APYUTXUserSec = _APYUTXUserSec.ToString

        Dim lDepAmt As Decimal
        lDepAmt = CType(qgCM.Rows(qgCM.CurrentRow.Index).Cells.Item(qgCM.Columns.Item("colPayment").Index).Value, Decimal)

        ' With "Y" the rate is applied directly: 5% of 200 is 10. Otherwise the payment is first
        ' reduced by the gap to the default rate: with a default of 7.25, 0.05 × 200 / 1.0225 ≈
        ' 9.78.
        If APYUTXUserSec = "Y" Then
            _uAmount = (_uTrate / 100) * lDepAmt
        Else
            _uAmount = CType(((_uTrate / 100) * lDepAmt) / (1.0 + CType((CDec(Microsoft.VisualBasic.Left(gDefaultTaxRate, 2) & "." & Microsoft.VisualBasic.Right(gDefaultTaxRate, 3)) - _uTrate), Decimal) / 100), Decimal)
        End If
        qgCM.Rows(qgCM.CurrentRow.Index).Cells.Item(qgCM.Columns.Item("colUseTaxAmt").Index).Value = String.Format("{0:##0.00}", _uAmount)
    End Sub
    ''' <summary>
    ''' Fills in the use-tax rate, amount and the two object codes on the detail record from its
    ''' flag: "N" means no tax, "Y" uses the district default rate, and "1" or "2" uses the vendor's
    ''' first or second rate.
    ''' </summary>
    Private Sub ComputeUTax(ByRef DetailRec As GLDSYS.D_AP_DETAIL)
        With DetailRec
            ' The fields are reset first so that no values from an earlier flag are left behind.
            ' "N", and any flag not handled below, ends with a zero rate and amount and "00000000"
            ' codes.
            .ApdtUTrate = 0
            .ApdtUAmount = 0
            .ApdtUOb2 = "00000000"
            .ApdtUOb4 = "00000000"
            If .ApdtUFlag = "N" Then Return
            Dim dblDefaultTaxRate As Double = GetDefaultTaxRate_PXENCM(_MySocketProxy, TELTANORClass.UserDiNo)
            If .ApdtUFlag = "Y" Then
                .ApdtUTrate = dblDefaultTaxRate
                ' For example, a default rate of 7.25 on an amount of 200 gives 14.5.
                .ApdtUAmount = .ApdtUTrate * .ApdtAmount / 100
                Dim cssfOptions As CSSFOptionRecord = GetCSSFOptionRecord(_MySocketProxy)
                ' If the options record cannot be read, the object codes stay at "00000000".
                Try
                    .ApdtUOb4 = cssfOptions.Value.UtLiabOb
                    .ApdtUOb2 = cssfOptions.Value.UtLiabSo
                Catch ex As Exception
                    'not worried about an error here
                End Try
            ElseIf .ApdtUFlag = "1" OrElse .ApdtUFlag = "2" Then
                .ApdtUTrate = 0
                Dim cssfOptions As CSSFOptionRecord = GetCSSFOptionRecord(_MySocketProxy)
                Try
                    .ApdtUOb4 = cssfOptions.Value.UtLiabOb
                    .ApdtUOb2 = cssfOptions.Value.UtLiabSo
                Catch ex As Exception
                    'not worried about an error here
                End Try

                'now select the right defaults if user had picked this vendor
                If CurrVendorRecord IsNot Nothing Then
                    ' A vendor rate is used only when it is non-zero. Otherwise the rate stays at
                    ' 0, and both formulas below then give an amount of zero.
                    If .ApdtUFlag = "1" And (CurrVendorRecord.Value.UTaxRate(0) <> 0) Then
                        .ApdtUTrate = CurrVendorRecord.Value.UTaxRate(0)
                        .ApdtUOb4 = CurrVendorRecord.Value.UTOb1
                        .ApdtUOb2 = CurrVendorRecord.Value.UTSo1
                    ElseIf .ApdtUFlag = "2" And ((CurrVendorRecord.Value.UTaxRate(1) <> 0)) Then
                        .ApdtUTrate = CurrVendorRecord.Value.UTaxRate(1)
                        .ApdtUOb4 = CurrVendorRecord.Value.UTOb2
                        .ApdtUOb2 = CurrVendorRecord.Value.UTSo2
                    End If
                End If


                ' With the switch on, the vendor rate is applied to the full amount. Otherwise the
                ' amount is first divided by one plus the gap between the default rate and the
                ' vendor rate, the same way as in GetAPYUTXSecurity.
                If UserSecurityManager.USERSEC_APYUTX.APYUTXSwitch Then
                    .ApdtUAmount = .ApdtUTrate * .ApdtAmount / 100
                Else
                    .ApdtUAmount = .ApdtUTrate / 100 * (.ApdtAmount / (1 + (dblDefaultTaxRate - .ApdtUTrate) / 100))
                End If
            End If
        End With
    End Sub
	
	
	''' <summary>
	''' Draws a 1-based row number in each row header, 15 px in and 3 px down from the row's
	''' top-left corner.
	''' </summary>
	Private Sub qgCM_RowPostPaint(sender As Object, e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles qgCM.RowPostPaint
        Using rowNumberBrush As New SolidBrush(qgCM.RowHeadersDefaultCellStyle.ForeColor)
            e.Graphics.DrawString((e.RowIndex + 1).ToString, e.InheritedRowStyle.Font, rowNumberBrush, e.RowBounds.Location.X + 15, e.RowBounds.Location.Y + 3)

        End Using
	End Sub
	
	Private Sub qcbBatchRefresh_Click(sender As System.Object, e As System.EventArgs) Handles qcbBatchRefresh.Click
		' The flag is set before the two batch lists are reloaded.
		_ReadyToProcessData = True
		GetAllOpenBatches()
		GetOpenBatches()
	End Sub

End Class
