' Handles the menu commands that size the liability grid qgLB, tracks the form's dirty state,
' records reuse values for batch, invoice date and description, checks whether change or delete is
' allowed given the batch due-date status, and opens the attachment tool. Control events feed two
' shared gates. SetDirtyFlag and ChangeReuseValues both do nothing until _FormLoaded is set and a
' mode other than NO_MODE is active, so values filled in while loading are ignored. The dirty
' state lives in _isDirty and is shown as "*" in the tsiDirty status-strip item. The auto-size
' commands size colAcctNumber by header-text measurement instead of cell content.
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager
Imports TELTANORSystem.GUI
Imports TELTANORSystem.WCFServices.Wrappers
Imports TELTANORSystem.WCFServices.Wrappers.MarshallerObjects
Partial Public Class frmLBInfo
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Gives every column the fixed width from DefaultColumnWidth, so unlisted columns get 100.
    ''' Layout is suspended so the grid lays out once after the loop rather than after each width
    ''' change. An exception ends the loop without a message; only DEBUG builds break into the
    ''' debugger.
    ''' </summary>
    Private Sub mnuDefaultColumnWidths_Click(sender As Object, e As System.EventArgs) _
        Handles mnuDefaultColumnWidths.Click

        Try
            'Set the default size of each column
            'Note:  don't use the change width method for setting colors, because it excludes the date columns
            With Me.qgLB
                .SuspendLayout()
                'loop through each column of the grid
                For Each col As DataGridViewColumn In .Columns
                    col.Width = Me.DefaultColumnWidth(col.Name)
                Next
                .ResumeLayout()
            End With
        Catch ex As Exception
#If DEBUG Then
            Stop
#End If
        End Try
    End Sub

    ''' <summary>
    ''' Resets every row to the grid's RowHeight and sets the header height to RowHeight + 3 (20
    ''' gives 23). It then fits all columns to their content and finally overrides the
    ''' account-number column.
    ''' </summary>
    Private Sub mnuAutoSizeColumns_Click(sender As Object, e As System.EventArgs) _
        Handles mnuAutoSizeColumns.Click

        With Me.qgLB
            Try
                'Auto size the rows
                For Each row As DataGridViewRow In .Rows
                    row.Height = .RowHeight
                Next

                ' The header height can only be set explicitly while the mode is not AutoSize, so
                ' the mode is switched to EnableResizing here and back to AutoSize at the end.
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
                .ColumnHeadersHeight = .RowHeight + 3

                'Auto size the columns
                .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)

                'except for Acct#'s
                If .Columns.Item("colAcctNumber") IsNot Nothing Then
                    Dim idx As Integer = .Columns.Item("colAcctNumber").Index
                    Dim font As Font = .Columns.Item(idx).InheritedStyle.Font
                    ' The width is measured from the column's inherited font rather than its
                    ' cells, and it is assigned only when it differs, which avoids a needless
                    ' resize.
                    Dim colWidth As Integer = GetGridColumnHeaderTextWidth(Me.qgLB, "", idx, font, 3, "X"c)
                    If .Columns.Item("colAcctNumber").Width <> colWidth Then
                        .Columns.Item("colAcctNumber").Width = colWidth
                    End If
                End If

                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            Catch ex As Exception
#If DEBUG Then
                Stop
#End If
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Sizes only the column of the current cell and does nothing when no cell is current. The
    ''' account-number column gets the same measured width as in the all-columns command and exits
    ''' before AutoResizeColumn, so content-based sizing never applies to it.
    ''' </summary>
    Private Sub mnuAutoSizeColumn_Click(sender As Object, e As System.EventArgs) _
        Handles mnuAutoSizeColumn.Click

        With Me.qgLB
            If .CurrentCell IsNot Nothing Then
                Try
                    If .CurrentCell.OwningColumn.Name = "colAcctNumber" Then
                        Dim colIdx As Integer = .Columns.Item("colAcctNumber").Index
                        Dim font As Font = .Columns.Item(colIdx).InheritedStyle.Font
                        Dim colWidth As Integer = GetGridColumnHeaderTextWidth(Me.qgLB, "", colIdx, font, 3, "X"c)
                        If .Columns.Item(colIdx).Width <> colWidth Then
                            .Columns.Item(colIdx).Width = colWidth
                        End If
                        Exit Sub
                    End If
                    .AutoResizeColumn(.CurrentCell.ColumnIndex, DataGridViewAutoSizeColumnMode.AllCells)
                Catch ex As Exception
#If DEBUG Then
                    Stop
#End If
                End Try
            End If
        End With
    End Sub

    ''' <summary>
    ''' Fits each row to the content of all its cells. This differs from the all-columns command,
    ''' which resets rows to the fixed RowHeight.
    ''' </summary>
    Private Sub mnuAutoSizeRows_Click(sender As Object, e As System.EventArgs) _
        Handles mnuAutoSizeRows.Click

        With Me.qgLB
            Try
                'Auto size the rows
                .AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
            Catch ex As Exception
#If DEBUG Then
                Stop
#End If
            End Try
        End With
    End Sub

    Private Sub mnuAutoSizeSelectedRow_Click(sender As Object, e As System.EventArgs) _
        Handles mnuAutoSizeSelectedRow.Click

        With Me.qgLB
            Try
                ' CurrentRow is Nothing when the grid has no current cell, so this guard keeps
                ' AutoResizeRow from receiving an invalid index.
                If .CurrentRow Is Nothing OrElse .CurrentRow.Index < 0 Then
                    Exit Sub
                End If
                .AutoResizeRow(.CurrentRow.Index, DataGridViewAutoSizeRowMode.AllCells)
            Catch ex As Exception
#If DEBUG Then
                Stop
#End If
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Maps grid column names to pixel widths for the default-widths command. Any name not listed,
    ''' such as a newly added column, falls to 100.
    ''' </summary>
    Private Function DefaultColumnWidth(ByVal colname As String) As Integer
        Select Case colname
            Case "colAcctLookup" : Return 25
            Case "colAcctNumber" : Return 300
            Case "colPayment" : Return 80
            Case "colDescription" : Return 190
            Case "colUseTax" : Return 100
            Case "colUseTaxAmt" : Return 80 ' Dollars
            Case "col1099" : Return 70
            Case "colDiscount" : Return 80
            Case "colNetPayment" : Return 80
            Case "colOverdrawnAmt" : Return 100
            Case "colRemainBal" : Return 100
            Case "colFundStatus" : Return 100

            Case Else : Return 100
        End Select
    End Function

#Region "form key down and set dirty"

    ''' <summary>
    ''' All key handling is delegated to the shared HandleFormKeyDown, which may set
    ''' SuppressKeyPress.
    ''' </summary>
    Private Sub form_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles Me.KeyDown

        HandleFormKeyDown(sender, e)

        If e.SuppressKeyPress Then
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Clears _isDirty and blanks the indicator. The status strip is touched only when the manager
    ''' exists and holds a tsiDirty item, so the call is harmless on forms without one.
    ''' </summary>
    Public Sub ClearDirtyFlag()

        _isDirty = False

        If (_SSManager IsNot Nothing) AndAlso _
           _SSManager.UpperStatusStrip.Items.ContainsKey("tsiDirty") Then
            _SSManager.UpperStatusStrip.Items("tsiDirty").Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Marks unsaved edits and shows "*". Calls are ignored before loading completes, with no mode,
    ''' while closing, or while _SkipValidation is set, so programmatic value changes at those times
    ''' do not flag the form.
    ''' </summary>
    Public Sub SetDirtyFlag()

        If Not _FormLoaded OrElse _mode = DATA_FORM_MODE.NO_MODE Then
            Exit Sub
        End If

        If _FormIsClosing OrElse _SkipValidation Then
            Exit Sub
        End If

        _isDirty = True

        If (_SSManager IsNot Nothing) AndAlso _
            _SSManager.UpperStatusStrip.Items.ContainsKey("tsiDirty") Then
            _SSManager.UpperStatusStrip.Items("tsiDirty").Text = "*"
        End If


    End Sub

    Private Sub qtbDescription_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles qtbDescription.TextChanged

        SetDirtyFlag()

    End Sub

    ''' <summary>
    ''' Leaving the description box records it as the reuse value; typing in it only marks the form
    ''' dirty through TextChanged.
    ''' </summary>
    Private Sub qtbDescription_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles qtbDescription.Validating

        ChangeReuseValues(ReuseChoices.InvoiceDescription)

    End Sub

    Private Sub qdpInvoiceDate_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles qdpInvoiceDate.Validating
        ChangeReuseValues(ReuseChoices.InvoiceDate)
    End Sub

    ''' <summary>
    ''' A date change marks the form dirty and records the reuse value at once. The Validating
    ''' handler records it again when focus leaves.
    ''' </summary>
    Private Sub qdpInvoiceDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles qdpInvoiceDate.ValueChanged

        SetDirtyFlag()
        ChangeReuseValues(ReuseChoices.InvoiceDate)

    End Sub

#End Region

    ''' <summary>
    ''' DropDownClosed and SelectionChangeCommitted run the same two calls, so one selection can
    ''' record the batch twice.
    ''' </summary>
    Private Sub qcbBatchNumber_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles qcbBatchNumber.DropDownClosed
        SetDirtyFlag()

        ChangeReuseValues(ReuseChoices.Batch)

    End Sub

    Private Sub qcbBatchNumber_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles qcbBatchNumber.SelectionChangeCommitted
        SetDirtyFlag()

        ChangeReuseValues(ReuseChoices.Batch)

    End Sub ' qcbBatchNumber_SelectionChangeCommitted

    ''' <summary>
    ''' Forwards to modGlobal.ChangeReuseValues, passing only the control that matches the choice
    ''' and Nothing for the others. All passes all three controls. Any other enumeration value makes
    ''' no call. The gate matches SetDirtyFlag's first check.
    ''' </summary>
    Private Sub ChangeReuseValues(ByVal reuseWhat As ReuseChoices)

        If Not _FormLoaded OrElse Me.Mode = DATA_FORM_MODE.NO_MODE Then
            Exit Sub
        End If

        Select Case reuseWhat
            Case ReuseChoices.All
                modGlobal.ChangeReuseValues(reuseWhat, qcbBatchNumber, qdpInvoiceDate, qtbDescription)

            Case ReuseChoices.Batch
                modGlobal.ChangeReuseValues(reuseWhat, qcbBatchNumber, Nothing, Nothing)

            Case ReuseChoices.InvoiceDate
                modGlobal.ChangeReuseValues(reuseWhat, Nothing, qdpInvoiceDate, Nothing)

            Case ReuseChoices.InvoiceDescription
                modGlobal.ChangeReuseValues(reuseWhat, Nothing, Nothing, qtbDescription)

        End Select


    End Sub

    ''' <summary>
    ''' Enter and Leave are forwarded to the shared grid handlers.
    ''' </summary>
    Private Sub qgLB_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles qgLB.Enter
        TELTANORGridEnter(sender, e)
    End Sub

    Private Sub qgLB_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles qgLB.Leave
        TELTANORGridLeave(sender, e)
    End Sub

    ''' <summary>
    ''' Returns False only when original data is loaded and
    ''' IsOKToDeleteOrChangeConsideringXBatchStatus rejects the header's AphdXDdStatus. In that case
    ''' the helper fills CurrentBatchDDStatus, which is shown in the tsbChange tooltip. With no
    ''' loaded data, or when an exception occurs, the result is True.
    ''' </summary>
    Private Function IsChangeModeAllowed() As Boolean

        Dim retval As Boolean = True
        Try
            If (_originalLBData IsNot Nothing) Then
                Dim CurrentBatchDDStatus As String = ""
                If Not IsOKToDeleteOrChangeConsideringXBatchStatus(
                    _originalLBData._PVHeaderData.PVHeader.AphdXDdStatus, CurrentBatchDDStatus) Then
                    Me.tsbChange.ToolTipText = "Can't change this Liability because the Batch Due-Date Status is " & _
                        CurrentBatchDDStatus
                    Return False
                Else
                    Me.tsbChange.ToolTipText = STR_CHANGE
                End If
            End If
        Catch ex As Exception

        End Try

        Return retval

    End Function

    ''' <summary>
    ''' Runs the same batch-status check as IsChangeModeAllowed, with delete wording in the tooltip
    ''' text.
    ''' </summary>
    Private Function IsDeleteModeAllowed() As Boolean

        Dim retval As Boolean = True
        Try
            If (_originalLBData IsNot Nothing) Then
                Dim CurrentBatchDDStatus As String = ""
                If Not IsOKToDeleteOrChangeConsideringXBatchStatus(
                      _originalLBData._PVHeaderData.PVHeader.AphdXDdStatus, CurrentBatchDDStatus) Then
                    Me.tsbChange.ToolTipText = "Can't delete this Liability because the Batch Due-Date Status is " & _
                      CurrentBatchDDStatus
                    Return False
                Else
                    Me.tsbChange.ToolTipText = STR_DELETE
                End If
            End If
        Catch ex As Exception

        End Try

        Return retval

    End Function

#Region "Conditional disable of controls"

    ''' <summary>
    ''' Clears the status line, then, in edit mode only, pads numeric input to six characters and
    ''' checks it for duplicates. Non-numeric text is left untouched. IsNumeric also accepts text
    ''' such as "12.6", which CInt rounds to 13 before padding.
    ''' </summary>
    Private Sub qtbPayvoucher_Validated(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles qtbPayvoucher.Validated

        DisplayStatus("")

        If Me.Mode <> DATA_FORM_MODE.EDIT_MODE Then
            Exit Sub
        End If

        Dim payv As String = Me.qtbPayvoucher.Text
        If Not IsNumeric(payv) Then
            Exit Sub
        End If

        'fix to 6 digits
        payv = TELTANORSystem.TELTANORNetBase.CoreRoutines.GetFixedLengthString(CInt(payv), 6, "0"c, False)
        Me.qtbPayvoucher.Text = payv

        If Me.Mode = DATA_FORM_MODE.EDIT_MODE Then
            If checkForDuplicateNum() Then
                DisplayStatus("LB #" & payv & " already exists")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts from the user's year. Outside edit mode, it takes the loaded header's AphdYear
    ''' instead when that value is numeric. Edit mode keeps the user year.
    ''' </summary>
    Private Sub SetFY()
        'Fill Fiscal Year 
        Try
            _currFY = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear

            If _mode = DATA_FORM_MODE.EDIT_MODE Then Exit Sub
            If _LBData IsNot Nothing AndAlso
                IsNumeric(_LBData._PVHeaderData.PVHeader.AphdYear) Then
                _currFY = _LBData._PVHeaderData.PVHeader.AphdYear
            End If

        Catch ex As Exception

        Finally
            ' Runs in Finally, so qtbFY shows whatever _currFY holds even when reading the header
            ' fails.
            Me.qtbFY.Text = _currFY
        End Try

    End Sub

    ''' <summary>
    ''' Passes messages from the batch info label to the form's status line.
    ''' </summary>
    Private Sub UcBatchInfoLabel1_DisplayStatus(ByVal msg As String) _
        Handles UcBatchInfoLabel1.DisplayStatus
        DisplayStatus(msg)
    End Sub


    ''' <summary>
    ''' Places the batch info label, payment-due label and date picker in a row after the batch
    ''' combo with no gaps. Each Left is the previous control's Left plus its Width, so a combo at
    ''' 100 with width 80 puts the label at 180.
    ''' </summary>
    Private Sub SetLefts()
        ' move  labels to left of theese controls
        Try

            Dim nextLeft As Integer = Me.qcbBatchNumber.Left + Me.qcbBatchNumber.Width
            Me.UcBatchInfoLabel1.Left = nextLeft

            nextLeft = nextLeft + Me.UcBatchInfoLabel1.Width
            Me.qlPaymentDue.Left = nextLeft

            nextLeft = nextLeft + Me.qlPaymentDue.Width
            Me.qdpPaymentDue.Left = nextLeft
        Catch ex As Exception

        End Try
    End Sub

#End Region




#Region "Account lookup related stuff"


    ''' <summary>
    ''' Closes the GL lookup and cancels BackgroundWorker2 only when it is running and not already
    ''' cancelling. It then hides the stop button, restores the cursors and clears the status line.
    ''' </summary>
    Private Sub tsbStopAccountLookup_Click(ByVal sender As Object,
    ByVal e As System.EventArgs) _
    Handles tsbStopAccountLookup.Click
        Try

            TELTANORSystem.TELTANORNetBase.GLLookupWrapper.CloseLookup()

            If BackgroundWorker2.IsBusy Then
                If Not BackgroundWorker2.CancellationPending Then
                    ' CancelAsync throws InvalidOperationException when WorkerSupportsCancellation
                    ' is False, so the flag is set immediately before the call.
                    BackgroundWorker2.WorkerSupportsCancellation = True
                    BackgroundWorker2.CancelAsync()
                End If
            End If

            Me.tsbStopAccountLookup.Visible = False
            Me.Cursor = Cursors.Default
            Me.qgLB.Cursor = Cursors.Default
            tsPVInfo.Cursor = Me.Cursor
            DisplayStatus("")
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Shows a hand cursor over the stop button; MouseLeave puts back the form's current cursor.
    ''' </summary>
    Private Sub tsbStopAccountLookup_MouseEnter _
    (ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles tsbStopAccountLookup.MouseEnter
        tsPVInfo.Cursor = Cursors.Hand
    End Sub

    Private Sub tsbStopAccountLookup_MouseLeave _
    (ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles tsbStopAccountLookup.MouseLeave
        tsPVInfo.Cursor = Me.Cursor
    End Sub

    Private Delegate Sub UpdateVendorText(VendorNumber As String)


#End Region


#Region "Attachments"


#End Region
    ''' <summary>
    ''' Opens the attachment tool for the LB number in qtbPayvoucher, the user's DiNo and the fiscal
    ''' year. A blank or whitespace LB number stops with a status message instead.
    ''' </summary>
    Private Sub tsbAttachments_Click(sender As Object, e As EventArgs) Handles tsbAttachments.Click
        Dim pvNum As String = String.Empty
        Try
            pvNum = Me.qtbPayvoucher.Text
        Catch ex As Exception
            'no MsgBox - validation already handled at this point.
        End Try

        If String.IsNullOrWhiteSpace(pvNum) Then
            DisplayStatus("The LB # could not be resolved.")
            Exit Sub
        End If

        Dim diNo As String = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo

        Dim currFY As String = Me.qtbFY.Text

        ' An empty fiscal-year box falls back to the user's year, so the tool always receives a
        ' year.
        If String.IsNullOrWhiteSpace(currFY) Then
            currFY = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear
        End If

        AttachmentsManager.LaunchAttachmentTool(AttachmentDocType.XCBLiability, diNo, currFY, pvNum)
    End Sub


End Class
