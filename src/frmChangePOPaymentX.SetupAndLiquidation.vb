' Sets up the payment-change form's status strips, message-panel menu, icons, batch dropdown and
' 1099 combo, and computes how much can be liquidated on purchase-order payment lines.
' MaxLiquidatable and AdjustLiqs both read CurrBalance, CurrPOPaymentRecords and
' CurrTransactionLineIdx. The first gives the ceiling for the current line. The second walks the
' current and later lines, capping or raising their liquidate amounts and building a message for
' the user. SetUpStatusStrips must create _SSManager before the message-panel handlers are
' attached. The menu handlers and ClearDirtyFlag check that manager for Nothing, so they also work
' before setup.
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.Databases
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmChangePOPaymentX
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region " Functions "

#Region " ToolStripMenu Items And ToolStripButtons "
#Region " JustifiedTextStripButtons "

    ''' <summary>
    ''' Rebuilds the 1099 combo as a blank item followed by one item per non-blank character in the
    ''' server's 1099 string. It then selects the vendor's code. For example, a string of three
    ''' letters and a space gives four items: the blank and the three letters.
    ''' </summary>
    Private Sub Populate1099Flags()

        With Me.qcb1099

            .Clear()
            ' The blank item is always at index 0, which is what the exception fallback below
            ' selects.
            .AddItem(Space(1), Space(1))

            Dim vhm1099str As String = GlobalServerCalls.GetVendorHoldMessage1099Stuff("")
            Dim vhm1099ary As Char() = vhm1099str.ToCharArray
            For Each strc As Char In vhm1099ary

                ' Trim turns the Char into a String, so space characters are skipped and the only
                ' blank entry stays the one added above.
                If Not String.IsNullOrEmpty(Trim(strc)) Then
                    .AddItem(strc, strc)
                End If

            Next

            ' Stays a single space when there is no vendor record, so the blank item is the one
            ' looked up.
            Dim flag1099 As String = Space(1)
            If Not CurrVendorRecord Is Nothing Then

                ' The preset replaces the flag only when the flag is "Y" and the preset is not
                ' blank; otherwise the raw flag is used as the tag.
                If CurrVendorRecord.Value.Ve1099Flag = "Y" AndAlso Not String.IsNullOrEmpty(Trim(CurrVendorRecord.Value.Ve1099Preset)) Then
                    flag1099 = CurrVendorRecord.Value.Ve1099Preset
                Else
                    flag1099 = CurrVendorRecord.Value.Ve1099Flag
                End If

            End If

            Try
                ' If no item carries that tag and the lookup throws, the catch falls back to the
                ' blank first item.
                SelectItemByTag(Me.qcb1099, flag1099)
            Catch ex As Exception
                Me.qcb1099.SelectedIndex = 0
            End Try

        End With

    End Sub

#End Region

#End Region

#Region " Populate Combos - Dropdowns And Listboxes And TreeViews "

    Private Sub PopulateBatchesDropDown()

        ' Fills the batch combo for the current batch environment and user year, passing whether
        ' the user may use 9xxx batches. It then widens the dropdown and binds the batch info
        ' label to the combo for "PO" batches.
        modGlobal.PopulateBatchesDropDown(Me.qcbBatchNumber, _currBatchEnvironment, TELTANORClass.UserYear, UserSecurityManager.USERSEC_POPYMT.CanUse9xxx, "")
        SetDroppedWidth(Me.qcbBatchNumber, True)
        UcBatchInfoLabel1.SetBatchCombo(qcbBatchNumber, "PO", True)

    End Sub

    Private Sub EnforceBatchEnvironment()

        ' The three visibilities are complementary: with NoBatching only the label shows,
        ' otherwise only the combo and its refresh button.
        lblBatchEnvironment.Visible = _currBatchEnvironment.BatchType = GlobalServerCalls.BatchEnvironment.BatchTypes.NoBatching
        qcbBatchNumber.Visible = _currBatchEnvironment.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.NoBatching
        qcbBatchRefresh.Visible = _currBatchEnvironment.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.NoBatching

    End Sub

#End Region

#Region " Format And Validate "

    Private Sub FormatNumericFields()

        ' Each call reuses the validating handler with a throwaway CancelEventArgs just to
        ' reformat the text; any Cancel it sets is ignored.
        ValidateNumericFields(Me.qtbLiquidate, New System.ComponentModel.CancelEventArgs)
        ValidateNumericFields(Me.qtbPayment, New System.ComponentModel.CancelEventArgs)
        ValidateNumericFields(Me.qtbDiscount, New System.ComponentModel.CancelEventArgs)

    End Sub

#End Region

#Region " Enable Disable Make Readable Etc "

#End Region

#Region " Setup Controls And Visuals "

    Private Sub SetUpStatusStrips()
        ' The manager is created only when missing, so later calls reuse the same instance.
        If _SSManager Is Nothing Then _SSManager = New TELTANORStatusStripManager(Me)

        ' WARNING!!!!!! 

        ' All status strip needs to be enabled here - like message panel - for the control button routine
        ' to be properly activated.

        _SSManager.SetUpStatusStrips(True, True, True, True, True, True, True, True, True, TELTANORStatusStripMode.ModeAndMessage, _mode)

        ' The override suffix appears only while override is on and a row is selected, matching
        ' the check in ValidateOverride.
        If _IsOverrideMode AndAlso Not Mode = DATA_FORM_MODE.ROW_NOT_SELECTED Then
            DisplayMode(Mode, " - Override Mode")
        Else
            DisplayMode(Mode, "")
        End If

        _SSManager.DataAccessModePanel.TextAlign = ContentAlignment.TopLeft

        ' Related to custom manager -> SPECIAL!
        _SSManager.UpperStatusStrip.Padding = New Padding(1, 0, 14, 3)

        ' The named item tsiDirty is the one ClearDirtyFlag finds by key and blanks. Its fixed
        ' 20-pixel width keeps the strip layout steady when its text changes.
        Dim tsl As ToolStripLabel = CType(_SSManager.UpperStatusStrip.Items.Add(""), ToolStripLabel)
        With tsl
            .Anchor = AnchorStyles.Right
            .AutoSize = False
            .AutoToolTip = False
            .DisplayStyle = ToolStripItemDisplayStyle.Text
            .DoubleClickEnabled = False
            .Name = "tsiDirty"
            .ToolTipText = "Shows whether a change has been made on the form"
            .Visible = True
            .Width = 20
        End With

        ' Must run after SetUpStatusStrips above, because the message panel exists only once the
        ' manager has built the strips.
        AddMessagePanelHandlers()

    End Sub

    Private Sub AddMessagePanelHandlers()
        Try
            ' AddHandler is used rather than Handles because the panel is created at run time by
            ' the manager. Any failure here is swallowed, leaving the panel without click
            ' behaviour.
            AddHandler Me._SSManager.MessagePanel.Click, AddressOf MessagePanel_Click
            AddHandler Me._SSManager.MessagePanel.MouseUp, AddressOf MessagePanel_MouseUp
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Shows the whole status message in a dialog; an empty message shows nothing.
    ''' </summary>
    Private Sub MessagePanel_Click(sender As Object, e As EventArgs)
        Try

            Dim message As String = Me._SSManager.getStatusMessage()
            If message = "" Then Exit Sub

            ' Each period followed by two spaces becomes a line break and the period is dropped.
            ' For example, "Saved.  Batch closed" shows as "Saved" and "Batch closed" on two
            ' lines.
            Dim displaymessage = Replace(message, ".  ", vbCrLf)

            MessageBox.Show(displaymessage, "Status Message (Press Ctrl+C to Copy)",
                            MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1,
                            "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing,
                            HorizontalAlignment.Left, False, "OK", 0)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub MessagePanel_MouseUp(sender As Object, e As MouseEventArgs)
        Try
            ' Only a right click opens the menu. The click point is relative to the panel, so the
            ' panel's bounds are added to place the menu on the owning strip. A click at (5, 3) on
            ' a panel starting at X 200 opens at (205, 3) plus the panel's Y offset.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Me.ContextMenuStrip_MessagePanel.Show(CType(Me._SSManager.MessagePanel.Owner, Control), New Point(e.X + Me._SSManager.MessagePanel.Bounds.X, e.Y + Me._SSManager.MessagePanel.Bounds.Y))
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ContextMenuStrip_MessagePanel_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip_MessagePanel.Opening
        Try

            ' With no manager or no message, both Clear and Copy are disabled, so neither handler
            ' runs against an empty panel.
            If Me._SSManager Is Nothing Then
                Me.cmsMessagePanel_Clear.Enabled = False
                Me.cmsMessagePanel_Copy.Enabled = False
                Exit Sub
            End If

            If Me._SSManager.getStatusMessage() = "" Then
                Me.cmsMessagePanel_Clear.Enabled = False
                Me.cmsMessagePanel_Copy.Enabled = False
            Else
                Me.cmsMessagePanel_Clear.Enabled = True
                Me.cmsMessagePanel_Copy.Enabled = True
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmsMessagePanel_Clear_Click(sender As System.Object, e As System.EventArgs) Handles cmsMessagePanel_Clear.Click
        Try

            ' Clicks before the strips are set up do nothing.
            If Me._SSManager Is Nothing Then Exit Sub
            Me._SSManager.clearStatusMessage()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmsMessagePanel_Copy_Click(sender As System.Object, e As System.EventArgs) Handles cmsMessagePanel_Copy.Click
        Try

            If Me._SSManager Is Nothing Then Exit Sub

            Dim message As String = Me._SSManager.getStatusMessage()
            ' An empty message leaves the clipboard untouched rather than clearing it.
            If message = "" Then Exit Sub

            ' Clears the clipboard and then puts the raw message on it, without the line-break
            ' conversion the dialog uses. Clipboard errors are swallowed.
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(message)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub SetupIcons()

        Me.Icon = __AppIcon

        ' Pairs each menu item with its toolbar button under one named icon. The Notes entry
        ' passes its button in the last argument instead of the second.
        SetupMenuAndButtonAuto(Me.SaveAndReturnMenuItem, Me.tsbSaveandReturn, "icoRETURN24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.SaveAllAndReturnMenuItem, Me.tsbSaveAllAndReturn, "icoFLOPPY_RETURN24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.SaveAndStayMenuItem, Me.tsbSaveandStay, "icoFLOPPY24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.ExitMenuItem, Me.tsbExit, "icoKILLAPP24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.PrintScreenMenuItem, Me.tsbPrintScreen, "icoPRINTSCREEN24", Nothing, Nothing)

        SetupMenuAndButtonAuto(Me.tsmPOQuickViewCurrent, Me.tsbPOQuickViewCurrent, "icoWRITE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.tsmNextPOGet, Me.tsbNextPOGet, "icoBINOCULRGO24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.tsmNextPOQuickView, Me.tsbNextPOQuickView, "icoWRITE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(Me.tsmNotes, Nothing, "icoBOOK24", Nothing, Me.tsbNotes)
        SetupMenuAndButtonAuto(Me.tsmSaveAndNext, Me.tsbSaveAndNext, "icoFLOPPYGRID124", Nothing, Nothing)

        SetIcon()

        ' These images are taken from the named icons as bitmaps, for controls that show images
        ' rather than icons.
        Me.qcbBatchRefresh.Image = TELTANORGlobal.GetTELTANORIcon("icoREFRESH16").ToBitmap
        Me.picBlue.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        Me.picGreen.Image = TELTANORGlobal.GetTELTANORIcon("icoREWINDGREEN24").ToBitmap
        Me.cmsMessagePanel_Clear.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE16").ToBitmap
        Me.cmsMessagePanel_Copy.Image = TELTANORGlobal.GetTELTANORIcon("icoCOPY116").ToBitmap

    End Sub

#End Region

#Region " Aid Sub Routines "

    Private Sub UpdateVendorInformation(ByVal vendor As GlobalServerCalls.VendorRecord)

    End Sub

#End Region

    ''' <summary>
    ''' For a new row the ceiling is simply CurrBalance. For an existing line the calculation
    ''' depends on whether the current line is the last payment line. When there are no payment
    ''' records, the result is CurrBalance with nothing subtracted.
    ''' </summary>
    Private Function MaxLiquidatable() As Double

        If Me.Mode = DATA_FORM_MODE.ROW_NEW Then
            MaxLiquidatable = CurrBalance
        Else
            Dim ppayprec As POManager.POPaymentRecord = Nothing
            Dim currpmnt As New GLDSYS.PO_PAYMENT
            Dim liqavail As Double = CurrBalance
            Dim otliq As Double

            If Not CurrPOPaymentRecords Is Nothing AndAlso Not CurrPOPaymentRecords.POPayments Is Nothing Then

                ' Last line: the amount is rebuilt from the account line's original amount instead
                ' of trusting CurrBalance.
                If Me.CurrTransactionLineIdx = CurrPOPaymentRecords.POPayments.Length - 1 Then

                    ' CurrBalance is NOT guaranteed to be correct. CurrBalance is NOT calculated in the
                    ' following manner either.
                    '
                    ' Original amount - Liquidate of all previous payment lines (in the collection) - Liquidate of current payment line

                    Dim olamt As Decimal = 0
                    Dim accinfidx As Integer = GetAccountInfoIndex(CurrPurchaseOrderRecord, CurrAccountLineNumber)

                    ' Strips "$" before parsing. If the original amount does not parse,
                    ' CurrBalance is used as the starting amount.
                    If Not Decimal.TryParse(Replace(CurrPurchaseOrderRecord._PurchaseOrder.AccountInfo(accinfidx).OrigAmount, "$", ""), olamt) Then
                        olamt = CurrBalance
                    End If

                    For pmntidx As Integer = 0 To CurrPOPaymentRecords.POPayments.Length - 1
                        If pmntidx <> Me.CurrTransactionLineIdx Then
                            ppayprec = CurrPOPaymentRecords.POPayments(pmntidx)
                            ' Lines whose Status is Nothing are neither reset nor subtracted.
                            If Not ppayprec.Value.Status Is Nothing Then
                                Select Case Trim(ppayprec.Value.Status)
                                    Case Is = "O"
                                        olamt = ppayprec.Value.Liq
                                    Case Else
                                        olamt -= ppayprec.Value.Liq
                                End Select
                            End If
                        End If
                    Next

                    ' The Decimal running amount is returned as Double.
                    MaxLiquidatable = olamt

                    Exit Function

                Else

                    ' Not the last line: the ceiling is CurrBalance minus the Liq of every later
                    ' line. For example, balance 500 with later Liq values 100 and 50 gives 350.
                    otliq = 0

                    For pmntidx As Integer = Me.CurrTransactionLineIdx + 1 To CurrPOPaymentRecords.POPayments.Length - 1
                        ppayprec = CurrPOPaymentRecords.POPayments(pmntidx)
                        ' Each later record is serialized to a string and parsed back into a
                        ' PO_PAYMENT before its Liq is read.
                        currpmnt = currpmnt.FromString(ppayprec.Value.AsString(EntryPoint._MySocketProxy.ServerDataType), EntryPoint._MySocketProxy.ServerDataType)
                        otliq += currpmnt.Liq
                    Next

                End If

            End If

            MaxLiquidatable = liqavail - otliq

        End If

    End Function

    ''' <summary>
    ''' Walks from the current line to the end, carrying the amount still available, which starts at
    ''' CurrBalance. A line whose Liq exceeds what is available is capped to it and recorded by its
    ''' 1-based number. The first line with status C or F stops the walk; if its Liq is below what
    ''' is available, it is raised to that amount. With VerifyOnly the changes go to copies and the
    ''' message says "can be"; otherwise they are written back and it says "has been".
    ''' </summary>
    Private Sub AdjustLiqs(ByRef adjliqmsg As String, Optional VerifyOnly As Boolean = False)

        Dim ppayprec As POManager.POPaymentRecord = Nothing
        Dim pmnt As New GLDSYS.PO_PAYMENT
        Dim liqavail As Double = CurrBalance
        Dim adjlinescnt As Integer = 0
        Dim rwdnlnnum As Integer = -1
        Dim desc As String = ""
        Dim adjlines() As Integer = Nothing

        ' Stays -1 without records, so for a non-negative current index neither loop runs and
        ' adjliqmsg is left unchanged.
        Dim noflines As Integer = -1

        If Not Me.CurrPOPaymentRecords Is Nothing Then
            If Not Me.CurrPOPaymentRecords.POPayments Is Nothing Then
                noflines = Me.CurrPOPaymentRecords.POPayments.Length
            End If
        End If

        If VerifyOnly Then

            For index As Integer = Me.CurrTransactionLineIdx To noflines - 1

                ppayprec = Me.CurrPOPaymentRecords.POPayments(index)
                ' A parsed copy of the record, so verify mode never changes the payment records.
                pmnt = pmnt.FromString(ppayprec.Value.AsString(EntryPoint._MySocketProxy.ServerDataType), EntryPoint._MySocketProxy.ServerDataType)

                ' Example: 100 available and a line Liq of 150. The copy is capped to 100 and
                ' nothing is left for later lines.
                If ppayprec.Value.Liq > liqavail Then

                    pmnt.Liq = liqavail
                    ' Grows the array by one slot per capped line, holding line numbers in 1-based
                    ' form for the message.
                    If adjlines Is Nothing Then ReDim adjlines(0) Else ReDim Preserve adjlines(adjlines.Length)
                    adjlines(adjlinescnt) = index + 1
                    adjlinescnt += 1

                End If

                If Not ppayprec.Value.Status Is Nothing AndAlso "CF".Contains(ppayprec.Value.Status) Then
                    ' A C or F line that was capped has a Liq above what is available, so it takes
                    ' the Else branch. Raising and capping never apply to the same line.
                    If ppayprec.Value.Liq < liqavail Then

                        ' Re-parsed from the record so the raised copy starts from the stored
                        ' values.
                        pmnt = pmnt.FromString(ppayprec.Value.AsString(EntryPoint._MySocketProxy.ServerDataType), EntryPoint._MySocketProxy.ServerDataType)
                        pmnt.Liq = liqavail
                        rwdnlnnum = index
                        desc = UserSecurityManager.USERSEC_POPYMT.GetActionDescription(ppayprec.Value.Status, True)
                        ' The walk ends at the first C or F line whether or not it was raised;
                        ' later lines are not examined.
                        Exit For

                    Else
                        Exit For
                    End If
                End If

                ' Subtracts the copy's Liq, which is the capped value when a cap applied, so the
                ' running amount never drops below zero from a capped line.
                liqavail -= pmnt.Liq

            Next

            If adjlinescnt > 0 Then
                ' Pluralizes the count: 1 gives "1 payment", 3 gives "3 payments".
                Dim pmtWord = adjlinescnt.ToString & " payment" & IIf(adjlinescnt = 1, "", "s").ToString
                Dim linescol As String = ""
                If Not adjlines Is Nothing Then
                    If adjlines.Length = 1 Then
                        linescol = vbCrLf & "Adjustable line: " & adjlines(0).ToString()
                    Else
                        linescol = vbCrLf & "Adjustable lines: "
                        For index As Integer = 0 To adjlines.Length - 1
                            linescol &= adjlines(index).ToString & ", "
                        Next
                        linescol = linescol.TrimEnd(", ".ToCharArray) & "."
                    End If
                End If

                adjliqmsg = "Liquidate can be decreased on " & pmtWord &
                    " following payment line " & (CurrTransactionLineIdx + 1).ToString & " to keep the balance non-negative." & linescol
            End If

            ' When a line was raised, this message replaces any decrease message built above.
            If rwdnlnnum >= 0 Then
                adjliqmsg = "Liquidate can be increased on payment line " &
                    (rwdnlnnum + 1).ToString & " (" & desc & ") to make the balance zero."
            End If

        Else

            ' Same walk as the verify branch, but capped and raised values are assigned back to
            ' each record's Value.
            For index As Integer = Me.CurrTransactionLineIdx To noflines - 1

                ppayprec = Me.CurrPOPaymentRecords.POPayments(index)

                If ppayprec.Value.Liq > liqavail Then

                    pmnt = pmnt.FromString(ppayprec.Value.AsString(EntryPoint._MySocketProxy.ServerDataType), EntryPoint._MySocketProxy.ServerDataType)
                    pmnt.Liq = liqavail
                    ppayprec.Value = pmnt
                    If adjlines Is Nothing Then ReDim adjlines(0) Else ReDim Preserve adjlines(adjlines.Length)
                    adjlines(adjlinescnt) = index + 1
                    adjlinescnt += 1

                End If

                If Not ppayprec.Value.Status Is Nothing AndAlso "CF".Contains(ppayprec.Value.Status) Then
                    If ppayprec.Value.Liq < liqavail Then
                        pmnt = pmnt.FromString(ppayprec.Value.AsString(EntryPoint._MySocketProxy.ServerDataType), EntryPoint._MySocketProxy.ServerDataType)
                        pmnt.Liq = liqavail
                        ppayprec.Value = pmnt
                        rwdnlnnum = index
                        desc = UserSecurityManager.USERSEC_POPYMT.GetActionDescription(ppayprec.Value.Status, True)
                        Exit For
                    Else
                        Exit For
                    End If
                End If

                ' Reads the record's updated Liq. After a cap, what is available becomes zero for
                ' every later line.
                liqavail -= ppayprec.Value.Liq

            Next

            If adjlinescnt > 0 Then
                Dim pmtWord = adjlinescnt.ToString & " payment" & IIf(adjlinescnt = 1, "", "s").ToString
                Dim linescol As String = ""
                If Not adjlines Is Nothing Then
                    If adjlines.Length = 1 Then
                        linescol = vbCrLf & "Adjusted line: " & adjlines(0).ToString()
                    Else
                        linescol = vbCrLf & "Adjusted lines: "
                        For index As Integer = 0 To adjlines.Length - 1
                            linescol &= adjlines(index).ToString & ", "
                        Next
                        linescol = linescol.TrimEnd(", ".ToCharArray) & "."
                    End If
                End If

                adjliqmsg = "Liquidate has been decreased on " & pmtWord &
                    " following payment line " & (CurrTransactionLineIdx + 1).ToString & " to keep the balance non-negative." & linescol
            End If

            ' As in verify mode, an increase message overwrites the decrease message.
            If rwdnlnnum >= 0 Then
                adjliqmsg = "Liquidate has been increased on payment line " &
                    (rwdnlnnum + 1).ToString & " (" & desc & ") to make the balance zero."
            End If

        End If

    End Sub

    ''' <summary>
    ''' Prompts for the override password and turns override mode on only on an exact string match
    ''' with the district password. A successful match disables the menu item for entering it. The
    ''' mode text is refreshed either way.
    ''' </summary>
    Private Sub ValidateOverride(ByVal alert As Boolean)

        frmOverridePassword.PromptForPassword(Me)
        Dim pwentered As String = frmOverridePassword.Password
        Dim pw As String = objDistrict.OveridePwd
        _IsOverrideMode = (pwentered = pw)

        If _IsOverrideMode Then
            Me.OverridePWMenuItem.Enabled = False
        End If

        If _IsOverrideMode AndAlso Not Mode = DATA_FORM_MODE.ROW_NOT_SELECTED Then
            DisplayMode(Mode, " - Override Mode")
        Else
            DisplayMode(Mode, "")
        End If

        ' This is a dirty hack because the only time this message will get called on load is if a blank password
        ' is accepted.
        If alert AndAlso Not _IsOverrideMode Then
            ' Shown only when alert is requested and the password did not match.
            MsgBox("Incorrect override password", MsgBoxStyle.Critical, "Override Failed")
        End If

        ' If the ownerform is nothing, then this form has been called before the owner form is shown.
        If Me.Owner IsNot Nothing Then
            ' Set whether the owner form in PO History mode refers to the given and current po and payment
            ' info.
            RaiseEvent OverrideModeChanged(_IsOverrideMode)
        End If

    End Sub

    ''' <summary>
    ''' Returns the index of the first account line whose POAcctLine is numeric and equals linenum,
    ''' or -1 when none matches. Any exception during the scan also gives -1.
    ''' </summary>
    Private Function GetAccountInfoIndex(PurchaseOrderRec As PurchaseOrderInfo, linenum As Integer) As Integer

        Try

            For i As Integer = 0 To PurchaseOrderRec._PurchaseOrder.AccountInfo.Length - 1

                Dim accountinf As PurchaseOrderInfo.AccountClassInfo = PurchaseOrderRec._PurchaseOrder.AccountInfo(i)
                If IsNumeric(accountinf.POAcctLine) Then
                    If CInt(accountinf.POAcctLine) = linenum Then Return i
                End If

            Next

        Catch ex As Exception

        End Try

        Return -1

    End Function

#End Region

#Region " Public Functions "

    ''' <summary>
    ''' Resets the dirty flag first, so it takes effect even before the status strips exist. It then
    ''' blanks the tsiDirty indicator only when that item is present.
    ''' </summary>
    Public Sub ClearDirtyFlag() Implements IDataForm.ClearDirtyFlag

        Me.IsDirty = False

        If Me._SSManager Is Nothing Then Exit Sub

        If Me._SSManager.UpperStatusStrip.Items.ContainsKey("tsiDirty") Then
            Me._SSManager.UpperStatusStrip.Items("tsiDirty").Text = ""
        End If

    End Sub

    Public Sub ClearForm() Implements IDataForm.ClearForm

        Try
            ' **********  CLEAR STATUS MESSAGE HERE  ***********
            Me.DisplayStatus(Nothing)

            If Not _PrefReuseInvoiceDescription Then
                Me.qtbDescription.Clear()
            End If

            ' A zero saved date falls back to the software date even when reuse is preferred.
            If Not _PrefReuseInvoiceDate OrElse isZeroDate(ReuseInvoiceDate) Then
                Me.qdpInvoiceDate.Value = CurrSoftwareDate
            Else
                Me.qdpInvoiceDate.Value = ReuseInvoiceDate
            End If

            If _PrefReuseBatch Then
                SelectItemByString(Me.qcbBatchNumber, ReuseBatch, True, True, -1)
            Else
                Me.qcbBatchNumber.SelectedIndex = -1
            End If

            Me.qdpPaymentDue.ClearDate()

            Me.qtbLiquidate.Clear()
            Me.qtbPayment.Clear()

            ' Selects the first use-tax item, then lets the vendor's default tag override it when
            ' a vendor is loaded.
            If Me.qcbUseTax.Items.Count > 0 Then Me.qcbUseTax.SelectedIndex = 0

            If Not Me.CurrVendorRecord Is Nothing Then SelectItemByTag(Me.qcbUseTax, CurrVendorRecord.Value.UtDftFlag)

            ' Same preset-over-flag rule as Populate1099Flags, except a blank result or a missing
            ' vendor becomes "N". For example, flag "Y" with preset "2" selects "2", and flag " "
            ' selects "N".
            Dim ve1099flg As String = "N"
            If Not Me.CurrVendorRecord Is Nothing Then
                Dim flg_1099 As String = CurrVendorRecord.Value.Ve1099Flag
                Dim preset1099 As String = CurrVendorRecord.Value.Ve1099Preset

                If flg_1099 = "Y" AndAlso Trim(preset1099) <> "" Then
                    ve1099flg = preset1099
                Else
                    ve1099flg = flg_1099
                End If

                If ve1099flg = Space(1) Then ve1099flg = "N"
            End If

            SelectItemByTag(Me.qcb1099, ve1099flg)

            Me.qcbVendorAddress.SelectedIndex = -1
            ' Going through -1 makes selecting index 0 count as a new selection even when the
            ' first address was already selected.
            If Me.qcbVendorAddress.Items.Count > 0 Then Me.qcbVendorAddress.SelectedIndex = 0

            ' The default discount is filled in only for new rows with an empty discount box. A
            ' default of 2 shows as "2.00".
            If Mode = DATA_FORM_MODE.ROW_NEW AndAlso String.IsNullOrEmpty(Trim(qtbDiscount.Text)) Then qtbDiscount.Text = FormatNumericString(CurrDefaultDiscountPct, "#,##0.00")

            Me.qcbStatus.Focus()

        Catch ex As Exception

        Finally
            ' Runs even if clearing failed. Payment and liquidate stay editable only when a row is
            ' selected and a status is chosen.
            Me.qtbPayment.Enabled = Me.Mode <> DATA_FORM_MODE.ROW_NOT_SELECTED AndAlso Not Me.qcbStatus.SelectedIndex < 0
            Me.qtbLiquidate.Enabled = Me.Mode <> DATA_FORM_MODE.ROW_NOT_SELECTED AndAlso Not Me.qcbStatus.SelectedIndex < 0
        End Try

    End Sub

    Public Sub CloseForm() Implements IDataForm.CloseForm
        Me.Close()
    End Sub

    Public Sub CloseForm(ByVal caller As Object) Implements IDataForm.CloseForm

        ' Stores the caller before closing so that code running during the close can read it.
        _closeCaller = caller
        CloseForm()

    End Sub

    Public Function DeleteData() As Boolean Implements IDataForm.DeleteData
    End Function

    Public Function DeleteData(ByVal data As Object) As Boolean Implements IDataForm.DeleteData
    End Function

    Public Sub DisplayData(ByVal refreshData As Boolean)

        ' Refreshes before displaying, so a true argument shows freshly loaded data.
        If refreshData Then
            Me.RefreshData()
        End If

        Me.DisplayData()

    End Sub

#End Region

End Class
