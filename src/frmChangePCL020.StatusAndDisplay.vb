' Builds and drives the form's status strips, message panel and icons, and implements the display,
' clear and close side of the data-form interface for a payment line. SetUpStatusStrips creates
' the shared _SSManager once, shows the mode, adds a dirty-indicator label and hooks the message
' panel; DisplayMode calls it lazily when the manager is still missing. The DisplayData overloads
' all end in the parameterless DisplayData, which clears the form outside edit mode, fills the
' header labels, then either stops for a brand-new record or falls to ShowTheRecord to copy
' CurrEMPaymentRecord into the controls. AdjustLiqs walks the payments from CurrTransactionLineIdx
' onward so liquidations never exceed the remaining balance.
Option Compare Binary
Option Explicit On
Option Strict On

Imports System.ComponentModel

Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.TELTANORNetBase
Imports System.Security
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE

Partial Public Class frmChangePCL020
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region "IDataForm Interface"

    'the following variables for the IDataForm Interface


    Private Sub SetUpStatusStrips()
        'we now will officially embrace the status strip manager
        If _SSManager Is Nothing Then
            ' The manager is built only when missing, so a later call reuses the existing one.
            _SSManager = New TELTANORStatusStripManager(Me)
        End If

        ' All nine flags are passed as True, the skipped optional argument keeps its default, and
        ' the form's current mode goes to the manager.
        _SSManager.SetUpStatusStrips(True, True, True, True, True, True, True, True, True, , _mode)

        ' A mode whose value is 0 never gets the override suffix, even when override mode is on.
        If _IsOverrideMode AndAlso Me.Mode <> 0 Then
            ' _SSManager is already set at this point, so DisplayMode will not call back into this
            ' method.
            DisplayMode(Mode, " - Override Mode")
        Else
            DisplayMode(Mode, "")
        End If

        _SSManager.DataAccessModePanel.TextAlign = ContentAlignment.TopLeft

        ' The item is looked up later by its Name "tsiDirty" in ClearDirtyFlag, which blanks its
        ' text.
        Dim lTS As ToolStripLabel = CType(_SSManager.UpperStatusStrip.Items.Add(""), ToolStripLabel)
        lTS.Anchor = AnchorStyles.Right
        ' With AutoSize off, the fixed width of 20 keeps the label the same size whatever text it
        ' shows.
        lTS.AutoSize = False
        lTS.AutoToolTip = False
        lTS.DisplayStyle = ToolStripItemDisplayStyle.Text
        lTS.DoubleClickEnabled = False
        lTS.Name = "tsiDirty"
        lTS.ToolTipText = "Shows whether a change has been made on the form"
        lTS.Visible = True
        lTS.Width = 20

        AddMessagePanelHandlers()

    End Sub

    Private Sub AddMessagePanelHandlers()
        Try
            ' Handlers are attached in code rather than with Handles because the panel belongs to
            ' the manager created at run time.
            AddHandler _SSManager.MessagePanel.Click, AddressOf MessagePanel_Click
            AddHandler _SSManager.MessagePanel.MouseUp, AddressOf MessagePanel_MouseUp
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MessagePanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' An empty message means nothing to show, so no box opens.
            Dim strMsg As String = _SSManager.getStatusMessage
            If strMsg = "" Then Exit Sub
            ' Each ".  " (period and two spaces) becomes a line break, so "Saved.  Check batch"
            ' shows as "Saved" over "Check batch"; the period is dropped.
            MessageBox.Show(Replace(strMsg, ".  ", vbCrLf), "Status Message (Press Ctrl+C to Copy)", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, _
    "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MessagePanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If e.Button = MouseButtons.Right Then
                ' The mouse position is relative to the panel, so the panel's offset inside its
                ' owner strip is added; a click at (5,3) on a panel at X=200, Y=2 opens the menu
                ' at (205,5).
                ContextMenuStrip_MessagePanel.Show(_SSManager.MessagePanel.Owner, New Point(e.X + _SSManager.MessagePanel.Bounds.X, e.Y + _SSManager.MessagePanel.Bounds.Y))
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clear and Copy are enabled only when a status message exists; with no manager both stay
    ''' disabled.
    ''' </summary>
    Private Sub ContextMenuStrip_MessagePanel_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenuStrip_MessagePanel.Opening
        Try
            If _SSManager Is Nothing Then
                cmsMessagePanel_Clear.Enabled = False
                cmsMessagePanel_Copy.Enabled = False
                Exit Sub
            End If

            If _SSManager.getStatusMessage = "" Then
                cmsMessagePanel_Clear.Enabled = False
                cmsMessagePanel_Copy.Enabled = False
            Else
                cmsMessagePanel_Clear.Enabled = True
                cmsMessagePanel_Copy.Enabled = True
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmsMessagePanel_Clear_Click(sender As Object, e As EventArgs) Handles cmsMessagePanel_Clear.Click
        Try
            If _SSManager Is Nothing Then Exit Sub
            _SSManager.clearStatusMessage()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Copies the current status message as plain text to the clipboard.
    ''' </summary>
    Private Sub cmsMessagePanel_Copy_Click(sender As Object, e As EventArgs) Handles cmsMessagePanel_Copy.Click
        Try
            If _SSManager Is Nothing Then Exit Sub

            Dim msgText As String = _SSManager.getStatusMessage()
            ' Clipboard.SetText rejects an empty string, so this check also keeps the call below
            ' from throwing.
            If msgText = "" Then Exit Sub

            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(msgText)
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Each menu item and its toolbar button share one 24-pixel icon through
    ''' SetupMenuAndButtonAuto, while smaller controls get 16-pixel icons turned into bitmaps.
    ''' </summary>
    Private Sub SetupIcons()
        Me.Icon = __AppIcon

        SetupMenuAndButtonAuto(Me.SaveAndReturnMenuItem, Me.tsbSaveandReturn, "icoRETURN24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.SaveAllAndReturnMenuItem, Me.tsbSaveAllAndReturn, "icoFLOPPY_RETURN24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.SaveAndStayMenuItem, Me.tsbSaveandStay, "icoFLOPPY24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.tsmNextCLGet, Me.tsbNextCLGet, "icoBINOCULRGO24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.ExitMenuItem, Me.tsbExit, "icoKILLAPP24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.PrintScreenMenuItem, Me.tsbPrintScreen, "icoPRINTSCREEN24", Nothing, Nothing)

        Me.qcbBatchRefresh.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoREFRESH16").ToBitmap
        Me.picBlue.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS16").ToBitmap
        Me.picGreen.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoREWINDGREEN16").ToBitmap
        Me.cmsMessagePanel_Clear.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoERASE16").ToBitmap
        Me.cmsMessagePanel_Copy.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoCOPY116").ToBitmap

        SetIcon()
    End Sub
#End Region 'Implements IDataForm

    Private Sub UpdateVendorInformation(vendor As GlobalServerCalls.VendorRecord)

    End Sub

    Private Sub AdjustLiqs()
        Dim paymentRecord As PCL020Manager.EMPaymentRecord = Nothing
        Dim paymentValue As New TELTANORSystem.Databases.GLDSYS.EP_PAYMENT

        Dim runningBalance As Double = CurrBalance
        Dim decreasedLiqCnt As Integer = 0
        Dim increasedLiqLoc As Integer = -1
        Dim increasedLiqStatus As String = ""

        For idx As Integer = CurrTransactionLineIdx To CurrEMPaymentRecords.EMPayments.Length - 1

            paymentRecord = CurrEMPaymentRecords.EMPayments(idx)

            If paymentRecord.Value.Liq > runningBalance Then
                ' The payment value is rebuilt from the record's server string form, given the
                ' capped Liq, and assigned back to the record.
                paymentValue = paymentValue.FromString(paymentRecord.Value.AsString(EntryPoint._MySocketProxy.ServerDataType), EntryPoint._MySocketProxy.ServerDataType)
                paymentValue.Liq = runningBalance
                paymentRecord.Value = paymentValue
                decreasedLiqCnt += 1
            End If

            ' "CF".Contains also returns True for an empty Status, so a payment with a blank
            ' status ends the walk too.
            If "CF".Contains(paymentRecord.Value.Status) Then
                If paymentRecord.Value.Liq < runningBalance Then
                    paymentValue = paymentValue.FromString(paymentRecord.Value.AsString(EntryPoint._MySocketProxy.ServerDataType), EntryPoint._MySocketProxy.ServerDataType)
                    paymentValue.Liq = runningBalance
                    paymentRecord.Value = paymentValue
                    increasedLiqLoc = idx
                    increasedLiqStatus = paymentRecord.Value.Status
                End If
                Exit For
            End If

            ' Subtracting the possibly capped Liq leaves the open balance at zero or above for
            ' later lines when it started at zero or above.
            runningBalance = runningBalance - paymentRecord.Value.Liq
        Next

        If decreasedLiqCnt > 0 Then
            ' IIf returns Object, hence ToString; 1 gives "1 payment", 3 gives "3 payments".
            Dim pmtWord As String = decreasedLiqCnt.ToString & " payment" & IIf(decreasedLiqCnt = 1, "", "s").ToString
            MsgBox("Liquidate has been decreased on " & pmtWord & " following the current payment to keep the balance non-negative.", MsgBoxStyle.Information, "Change PO Payment")
        End If

        If increasedLiqLoc >= 0 Then
            MsgBox("Liquidate has been increased for the '" & increasedLiqStatus & "' payment on line " & (increasedLiqLoc + 1).ToString & " to make the balance zero.", MsgBoxStyle.Information, "Change PO Payment")
        End If

    End Sub
#Region "Implements IDataForm Interface"

    Public Sub ClearDirtyFlag() Implements IDataForm.ClearDirtyFlag
        '--------------------------------------------------------------------------------
        '   clear the dirty flag
        '--------------------------------------------------------------------------------
        Me.IsDirty = False

        ' The strips may not be built yet, so both the manager and the tsiDirty item are checked
        ' before the label is blanked.
        If _SSManager IsNot Nothing Then
            If _SSManager.UpperStatusStrip.Items.ContainsKey("tsiDirty") Then
                _SSManager.UpperStatusStrip.Items.Item("tsiDirty").Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Description, invoice date and batch are kept between entries only when the matching reuse
    ''' preference is set.
    ''' </summary>
    Public Sub ClearForm() Implements IDataForm.ClearForm
        DisplayStatus(Nothing)

        If _PrefReuseInvoiceDescription = False Then
            Me.qtbDescription.Clear()

        End If

        ' A zero reuse date falls back to the current software date even when reuse is on.
        If _PrefReuseInvoiceDate = False OrElse isZeroDate(ReuseInvoiceDate) Then
            Me.qdpInvoiceDate.Value = CurrSoftwareDate
        Else
            Me.qdpInvoiceDate.Value = ReuseInvoiceDate
        End If

        If _PrefReuseBatch = False Then Me.qcbBatchNumber.SelectedIndex = -1

        ClearDate(Me.qdpPaymentDue)

        Me.qtbLiquidate.Clear()

        Me.qtbPayment.Clear()

        Try
            Me.qcbUseTax.SelectedIndex = -1
            Me.qcb1099.SelectedIndex = -1
            Me.qcbDiscountFlag.Checked = False
            ' Vendor address "00" is the same reset value DisplayData uses for a brand-new record.
            Me.UcVendorDisplay1.VendorAddress = "00"
        Catch ex As Exception
        End Try

        ' With FMACExtended the recon object comes from the payables account class and gets a
        ' green background; any failure falls back to the default recon object.
        If PCL020Manager.FMACExtended Then
            Try
                'pull the object out of the account class and dump it into the txtRecon

                Me.txtRecon.Text = GetObjectPartOfAccountClass(CurrPayablesRecord.Value.Acctclass, objDistrict)
                Me.txtRecon.BackColor = Color.FromArgb(192, 255, 192)
            Catch ex As Exception
                'we need to set the reconobject
                Me.txtRecon.Text = Me.CurrDefaultReconObject
            End Try
        Else
            Me.txtRecon.Text = Me.CurrDefaultReconObject
        End If

        ' Focus goes to the status combo, the first field to fill.
        Me.qcbStatus.Focus()

    End Sub

    Public Sub CloseForm() Implements IDataForm.CloseForm
        Me.Close()
    End Sub

    Public Sub CloseForm(ByVal caller As Object) Implements IDataForm.CloseForm
        '--------------------------------------------------------------------------------
        '   This version of the FORM_UNLOAD procedure allows the identification of the
        '       object calling the form. If we are returning "HOME" then we do not
        '       have to ask the user whether or not to save changes.
        '--------------------------------------------------------------------------------
        Me._closeCaller = caller

        Me.CloseForm()

    End Sub

    Public ReadOnly Property CurrDataObject As Object
        Get
            ' Exposes the current payment record as the form's data object.
            Return Me.CurrEMPaymentRecord
        End Get
    End Property

    Public Function DeleteData() As Boolean Implements IDataForm.DeleteData

    End Function

    Public Function DeleteData(data As Object) As Boolean Implements IDataForm.DeleteData

    End Function

    ''' <summary>
    ''' First refresh the data from its data store, then display it.
    ''' </summary>
    ''' <param name="refreshData"></param>
    ''' <remarks></remarks>
    Public Sub DisplayData(ByVal refreshData As Boolean)
        ' When asked, the data is refreshed from its store before being shown.
        If refreshData Then
            Me.RefreshData()
        End If

        DisplayData()

    End Sub

    Public Sub DisplayData() Implements IDataForm.DisplayData

        Try
            ' Outside edit mode the form is cleared and the payment actions are rebuilt first;
            ' edit mode keeps the controls and only overwrites them from the record below.
            If Not Mode = TELTANORDataFormModeEdit Then
                ClearForm()
                PopulatePaymentActions()

            End If
        Catch
        End Try

        Try
            ' The software date is a starting value; the reused date or the record's own invoice
            ' date may replace it further down.
            Me.qdpInvoiceDate.Value = CurrSoftwareDate

            If CurrAccountRecord Is Nothing Then
                'we are going to deal with whether the account is good in the manager
                Me.qlAccountClosed.Text = "Account not on file"
            Else
                Me.qlAccountClosed.Text = "Account is closed"
            End If

            ' A missing account shows "Account not on file", status "C" shows "Account is closed",
            ' otherwise the budget balance replaces the closed label.
            If CurrAccountRecord Is Nothing OrElse CurrAccountRecord.Value.Status = "C" Then
                Me.qlAccountClosed.Visible = True
                Me.qlBudgetBalance.Visible = False
            Else
                Me.qlAccountClosed.Visible = False
                Me.qlBudgetBalance.Visible = True

                'set the balance label data
                Try
                    Dim curBudgetBalance As Double = GetBudgetBalance(CurrAccountRecord.Value.Acctclass)
                    ' A balance of 1234.5 shows as "Budget balance: $1,234.50"; a failed lookup
                    ' leaves the label text unchanged.
                    Me.qlBudgetBalance.Text = "Budget balance: $" & FormatNumericString(curBudgetBalance, "#,##0.00")
                Catch ex As Exception

                End Try

            End If

            ' The line label reads "add" for a new record, otherwise the one-based line number, or
            ' blank when no line is selected.
            If Me._mode = TELTANORDataFormModeNew Then
                Me.qlLineNum.Text = "add"
            ElseIf CurrTransactionLineIdx >= 0 Then
                Me.qlLineNum.Text = (CurrTransactionLineIdx + 1).ToString
            Else
                Me.qlLineNum.Text = ""
            End If

        Catch
        End Try

        Try
            ' Same recon rule as ClearForm, except the fallback to the default recon object also
            ' covers a failure to read FMACExtended.
            If PCL020Manager.FMACExtended Then
                Me.txtRecon.Text = GetObjectPartOfAccountClass(CurrPayablesRecord.Value.Acctclass, objDistrict)
                Me.txtRecon.BackColor = Color.FromArgb(192, 255, 192)
            Else
                Me.txtRecon.Text = Me.CurrDefaultReconObject
            End If
        Catch ex As Exception
            'we need to set the reconobject
            Me.txtRecon.Text = Me.CurrDefaultReconObject
        End Try

        Try  'POPULATE THE COMBOS
            PopulateUseTaxFlags()
            Populate1099Flags()
        Catch
        End Try

        Try
            If Me.Mode = TELTANORDataFormModeNew Then
                ' In new mode a record tagged "A" is a model payment, so control jumps to
                ' ShowTheRecord to copy its fields into the new entry.
                If Me.CurrEMPaymentRecord IsNot Nothing AndAlso Me.CurrEMPaymentRecord.Value.Tag IsNot Nothing AndAlso Me.CurrEMPaymentRecord.Value.Tag.ToString = "A" Then
                    'we need to display the data from the current entry.  CurrEMPaymentRecord is pointing to the "model" payment
                    'therefore, we need to insert the data from the current record into the new record
                    GoTo ShowTheRecord
                Else
                    'the user is adding a brand new record 
                    's clear the vendor display back to "00"
                    If _currPayablesRecord IsNot Nothing AndAlso IsNumeric(_currPayablesRecord.Value.VeAddrNo) Then

                        ' The vendor address is taken from the payables record only when its
                        ' address and the vendor number are numeric and the inherit setting is on;
                        ' otherwise it resets to "00".
                        If CurrVendorRecord IsNot Nothing AndAlso IsNumeric(CurrVendorRecord.Value.No) Then
                            'make sure the change pco20 line item changes for all line items
                            If frmChangePCL020InheritAddressFromSetup Then

                                UcVendorDisplay1.VendorAddress = _currPayablesRecord.Value.VeAddrNo

                            Else
                                UcVendorDisplay1.VendorAddress = "00"
                            End If
                        End If
                    End If

                    If _PrefReuseInvoiceDate AndAlso Not isZeroDate(ReuseInvoiceDate) Then
                        Me.qdpInvoiceDate.Value = ReuseInvoiceDate
                    End If
                    ' A brand-new entry leaves here, so ShowTheRecord never runs for it.
                    Exit Sub
                End If
            ElseIf Me.Mode = TELTANORDataFormModeEdit Then
            ElseIf Me.Mode = TELTANORDataFormModeView Then
                If Me.CurrEMPaymentRecord Is Nothing Then
                    Exit Sub
                End If
            Else
                ' Edit mode falls through to ShowTheRecord, view mode does so only with a record,
                ' and any other mode stops; an exception in this block also lands at
                ' ShowTheRecord.
                Exit Sub
            End If
        Catch
        End Try
ShowTheRecord:
        ' All field assignments share one Try, so the first failure skips every later field,
        ' including the use-tax amount.
        Try
            Dim curDate As Date

            SelectItemByTag(Me.qcbStatus, Me.CurrEMPaymentRecord.Value.Status)

            'INVOICE DATE
            curDate = Me.CurrEMPaymentRecord.Value.InvDate
            ' Zero dates clear the picker instead of showing a date; the same rule applies to the
            ' due date below.
            If isZeroDate(curDate) Then
                ClearDate(Me.qdpInvoiceDate)
            Else
                Me.qdpInvoiceDate.Value = curDate
            End If

            'PAYMENT DUE DATE
            curDate = Me.CurrEMPaymentRecord.Value.PaymentDueDate
            If isZeroDate(curDate) Then
                ClearDate(Me.qdpPaymentDue)
            Else
                Me.qdpPaymentDue.Value = curDate
            End If

            'DESCRIPTION
            Me.qtbDescription.Text = Trim(Me.CurrEMPaymentRecord.Value.InvNo)

            ' BATCH NUMBER
            If Me.qcbBatchNumber.Editable = False AndAlso Me.qcbBatchNumber.Visible = True Then
                Me.qcbBatchNumber.SelectedIndex = -1
            ElseIf Me.CurrEMPaymentRecord.Batch IsNot Nothing Then
                SelectBatchNumber(Me.CurrEMPaymentRecord.Batch)
                If Me.qcbBatchNumber.SelectedIndex = -1 Then
                    Me.qcbBatchNumber.Text = TELTANORSystem.TELTANORNetBase.CoreRoutines.GetFixedLengthString(Trim(Me.CurrEMPaymentRecord.Batch.Value.No), 4, "0"c, False) & " - " & Trim(Me.CurrEMPaymentRecord.Batch.Value.Desc) & " (NOT FOUND)"
                End If
            ElseIf Me._mode = TELTANORDataFormModeView Then
                SelectBatchNumber(Me.CurrEMPaymentRecord.Value.Batch.ToString)
                If Me.qcbBatchNumber.SelectedIndex = -1 Then

                    Me.qcbBatchNumber.Text = TELTANORSystem.TELTANORNetBase.CoreRoutines.GetFixedLengthString(Me.CurrEMPaymentRecord.Value.Batch, 4, "0"c, False) & " (NOT FOUND)"
                End If
            End If

            'LIQUIDATE
            Me.qtbLiquidate.Text = "$" & FormatNumericString(Me.CurrEMPaymentRecord.Value.Liq, "#,##0.00")

            'PAYMENTS (AST)
            Me.qtbPayment.Text = "$" & FormatNumericString(Me.CurrEMPaymentRecord.Value.Amount, "#,##0.00")

            'USE TAX
            SelectItemByTag(Me.qcbUseTax, Me.CurrEMPaymentRecord.Value.Flag)

            'EM 1099 flags
            SelectItemByTag(Me.qcb1099, Me.CurrEMPaymentRecord.Value.Em1099)

            'discount flag
            Me.qcbDiscountFlag.Checked = HPYesNoToBoolean(Me.CurrEMPaymentRecord.Value.DiscountFlag)

            'discount
            Me.qtbDiscount.Text = FormatNumericString(Me.CurrEMPaymentRecord.Value.DiscountPct, "#,##0.00")

            'vendor address
            Me.UcVendorDisplay1.VendorAddress = Me.CurrEMPaymentRecord.Value.VeAddrNo


            'display the recon object
            Dim lLen As Integer = objDistrict.AcFieldLen(objDistrict.ObjectLoc - 1)
            ' ReconObject is read as an 8-character field whose last lLen characters are the
            ' object; with lLen 3 this is Substring(5, 3). ObjectLoc is one-based, hence the minus
            ' one into AcFieldLen.
            Me.txtRecon.Text = Me.CurrEMPaymentRecord.Value.ReconObject.Substring(8 - lLen, lLen)

            ' Called last so the use-tax amount is worked out from the fields just filled.
            DisplayUseTaxAmount()

        Catch
        End Try

    End Sub

    Public Sub DisplayData(ByVal data As Object) Implements IDataForm.DisplayData

        ' The data argument is not used; the current record is shown.
        DisplayData()

    End Sub

    Public Sub DisplayData(ByVal data As Object, ByVal mode As DATA_FORM_MODE) Implements IDataForm.DisplayData

        ' The mode is set first because DisplayData branches on it.
        Me.Mode = mode

        DisplayData()
    End Sub

    Public Sub DisplayStatus(ByVal msg As String) Implements IDataForm.DisplayStatus

        ' Only non-blank messages are also logged; a blank or Nothing message still reaches the
        ' status manager, which is how ClearForm clears the panel.
        If Trim(msg) <> "" Then AddDisplayedMessage("Change Payables Payments (CL)", msg)

        Try
            Me._SSManager.setStatusMessage(msg)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Builds the strips on first use, then shows the mode text plus any suffix, such as " -
    ''' Override Mode".
    ''' </summary>
    Private Sub DisplayMode(theMode As DATA_FORM_MODE, Optional extraMessage As String = "") Implements IDataForm.DisplayMode
        If _SSManager Is Nothing Then
            Try
                SetUpStatusStrips()
            Catch
            End Try
        End If

        Try
            _SSManager.DataAccessModePanel.Visible = True
            _SSManager.DataAccessModePanel.Text = ModeString(theMode) & extraMessage
        Catch ex As Exception
        End Try

    End Sub
#End Region 'Implements IDataForm

End Class
