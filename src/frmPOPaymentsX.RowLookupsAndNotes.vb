' Keeps the purchase order payments form in step with its data. It numbers the payment detail rows
' and finds payment records by record number or payment index, both in _currPOPaymentRecords and
' in the dtPOPayments table of _dsPOPayments. It shows whether PO, RQ and PM notes exist and opens
' the notes dialog for each. It hides account rows by status and reselects a visible row.
' _currPurchaseOrderRecord must be loaded before the note features do anything, and each notes
' dialog re-runs CheckForNotes on close only when the user may edit that note type.
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI
Imports TELTANORSystem.GUI.Controls
Partial Public Class frmPOPaymentsX
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region "Declarations"
    ''' <summary>
    ''' Values are ordinal positions in the account grid: AcctNumber 0 through LineNo 5. e_POColumns
    ''' takes Status, so it resolves to index 3, and reordering members here shifts that index.
    ''' </summary>
    Private Enum AcctCols
        AcctNumber
        OrigAmount
        Current
        Status
        Balance
        LineNo
    End Enum

    ''' <summary>
    ''' Values are the column ordinals of dtPOPayments and the detail grid, from PayStatus 0 to
    ''' colPaymentIndex 26. For example, PayBalance is 8 and colRecnum is 25. GetTableRow and
    ''' GetTableRowIndex pass these members straight to DataRow.Item, so the order must match the
    ''' table's column order.
    ''' </summary>
    Private Enum Paycols
        PayStatus
        PayDate
        PayInvoiceDesc
        PayPayment
        PayLiquidate
        DiscountFlag
        DiscountPCT
        NetAmount
        PayBalance
        PayUT
        Utrate
        UAmount
        UTObj
        Pay1099
        VenAdd
        PayDatePaid
        PayWarrant
        PayBatch
        PayHoldFlag
        WarrantStatus
        SepCheck
        PayRecStat
        PayAuditID
        PayAuditDate
        PayAuditTime
        colRecnum
        colPaymentIndex
    End Enum

    ''' <summary>
    ''' Columns of the payment detail grid read by index when a payment is picked; the same
    ''' columns as Paycols.
    ''' </summary>
    Private Enum PODetailGridCol
        ''' <summary>
        ''' Resolves to the same numbers as Paycols: Balance is 8 and HiddenPaymentTag is 26.
        ''' </summary>
        Balance = Paycols.PayBalance
        HiddenPaymentTag = Paycols.colPaymentIndex
    End Enum

    ''' <summary>
    ''' Columns of the account grid (qgPOPayments) written by index.
    ''' </summary>
    Private Enum e_POColumns
        ''' <summary>
        ''' Resolves to AcctCols.Status, which is column 3.
        ''' </summary>
        colPoaStatus = AcctCols.Status
    End Enum
    ''' <summary>
    ''' Holds the loaded purchase order. When it is Nothing, or its PohxNo is Nothing, CheckForNotes
    ''' stops after resetting the menus and every note click handler exits without opening a dialog.
    ''' </summary>
    Private _currPurchaseOrderRecord As PurchaseOrderInfo
    ''' <summary>
    ''' Holds the payment records that GetPOPR searches. A record's position in POPayments is the
    ''' payment index that GetPOPR reports.
    ''' </summary>
    Private _currPOPaymentRecords As POManager.POPaymentRecords
#End Region

#Region "Properties"

    ''' <summary>
    ''' Writes a payment number into the row header of each detail row, counting down from the
    ''' number of payments. The last two grid rows get no number. Any exception is swallowed, so a
    ''' failure leaves the headers only partly numbered.
    ''' </summary>
    Private Sub NumberPayments()
        Try
            If CurrPOPaymentRecords Is Nothing _
            OrElse CurrPOPaymentRecords.POPayments Is Nothing _
            OrElse CurrPOPaymentRecords.POPayments.Length = 0 _
            Then
                Exit Sub
            End If
            Dim dgvRows As DataGridViewRowCollection = qgPOPaymentDetail.Rows
            Dim PayCount As Integer = CurrPOPaymentRecords.POPayments.Length
            Dim i As Integer
            ' Worked example: with 5 payments and 7 grid rows, i runs from 4 down to 0 and the
            ' headers read 5, 4, 3, 2, 1 from the bottom up. Rows 5 and 6 stay blank.
            For i = dgvRows.Count - 3 To 0 Step -1
                dgvRows(i).HeaderCell.Value = PayCount.ToString
                PayCount -= 1
            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Searches in array order and returns the first record whose RecNumber equals RecNum, setting
    ''' PaymentIndexOut to that record's position. PaymentIndexOut stays -1 and the result is
    ''' Nothing when RecNum is blank or whitespace, when no records are loaded, or when nothing
    ''' matches.
    ''' </summary>
    Private Function GetPOPR(ByVal RecNum As String, ByRef PaymentIndexOut As Integer) As POManager.POPaymentRecord
        PaymentIndexOut = -1
        If Trim(RecNum) = "" Then Return Nothing
        If _currPOPaymentRecords Is Nothing _
        OrElse _currPOPaymentRecords.POPayments Is Nothing _
        OrElse _currPOPaymentRecords.POPayments.Length = 0 Then
            Return Nothing
        End If
        Dim idx As Integer = 0
        For Each POPR As POManager.POPaymentRecord In _currPOPaymentRecords.POPayments
            If POPR.RecNumber = RecNum Then
                PaymentIndexOut = idx
                Return POPR
            End If
            ' The index advances for every record, so it always equals the record's position in
            ' POPayments.
            idx = idx + 1
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' True only while the show-all click is running DisplayPOPayments. The Finally clears it even
    ''' when that call throws, so the flag never stays set after the click.
    ''' </summary>
    Private _ShowAllPayments As Boolean
    Private Sub tsbShowAllPayments_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbShowAllPayments.Click, tsmShowAllPayments.Click
        _ShowAllPayments = True
        Try
            DisplayPOPayments(-1, 0, False)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Payments", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _ShowAllPayments = False
        End Try
    End Sub
    ''' <summary>
    ''' Returns the first dtPOPayments row, in table order, whose column 25 (colRecnum) text equals
    ''' recnum. It returns Nothing when the dataset is missing, has no tables, or the table is
    ''' empty. A missing table named dtPOPayments makes Tables(...) return Nothing; the resulting
    ''' exception is swallowed and Nothing is returned.
    ''' </summary>
    Private Function GetTableRow(ByVal recnum As String) As DataRow
        Dim rw As DataRow = Nothing
        Try
            If _dsPOPayments Is Nothing Then Return rw
            If _dsPOPayments.Tables.Count = 0 Then Return rw
            If _dsPOPayments.Tables("dtPOPayments").Rows.Count = 0 Then Return rw

            For Each row As DataRow In _dsPOPayments.Tables("dtPOPayments").Rows
                If row.Item(Paycols.colRecnum).ToString = recnum Then
                    Return row
                End If
            Next
        Catch ex As Exception
        End Try
        Return rw
    End Function
    ''' <summary>
    ''' Scans from the last row to the first, so when several rows share a record number it returns
    ''' the index of the last one. GetTableRow returns the first. The result is -1 when nothing
    ''' matches or when the dataset or table is missing or empty.
    ''' </summary>
    Private Function GetTableRowIndex(ByVal recnum As String) As Integer
        Dim rwidx As Integer = -1
        Try
            If _dsPOPayments Is Nothing Then Return rwidx
            If _dsPOPayments.Tables.Count = 0 Then Return rwidx
            If _dsPOPayments.Tables("dtPOPayments").Rows.Count = 0 Then Return rwidx

            For idx As Integer = _dsPOPayments.Tables("dtPOPayments").Rows.Count - 1 To 0 Step -1
                If _dsPOPayments.Tables("dtPOPayments").Rows(idx).Item(Paycols.colRecnum).ToString = recnum Then
                    rwidx = idx
                    Return rwidx
                End If
            Next
        Catch ex As Exception
        End Try
        Return rwidx
    End Function
    ''' <summary>
    ''' This overload is chosen for an Integer argument. It matches on the text of column 26
    ''' (colPaymentIndex), so POMIndex 3 matches a cell whose text is "3". Like the other overload
    ''' it scans bottom up and returns -1 when nothing matches.
    ''' </summary>
    Private Function GetTableRowIndex(ByVal POMIndex As Integer) As Integer
        Dim rwidx As Integer = -1
        Try
            If _dsPOPayments Is Nothing Then Return rwidx
            If _dsPOPayments.Tables.Count = 0 Then Return rwidx
            If _dsPOPayments.Tables("dtPOPayments").Rows.Count = 0 Then Return rwidx

            For idx As Integer = _dsPOPayments.Tables("dtPOPayments").Rows.Count - 1 To 0 Step -1

                If _dsPOPayments.Tables("dtPOPayments").Rows(idx).Item(Paycols.colPaymentIndex).ToString = POMIndex.ToString Then
                    rwidx = idx
                    Return rwidx
                End If
            Next
        Catch ex As Exception
        End Try
        Return rwidx
    End Function

#End Region
    ''' <summary>The link to every attachment (frmViewFiles), placed under lnkAttachments when the form loads.</summary>
    Friend WithEvents lnkAllAttachments As New System.Windows.Forms.LinkLabel With {.Name = "lnkAllAttachments", .Text = "All Attachments", .AutoSize = True}
    ''' <summary>
    ''' Runs on Load. Adding the link to lnkAttachments' own parent puts both in one coordinate
    ''' space, so Left and Bottom + 2 set it 2 pixels under that link.
    ''' </summary>
    Private Sub lnkAllAttachments_Place(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lnkAttachments.Parent.Controls.Add(lnkAllAttachments)
        lnkAllAttachments.Location = New System.Drawing.Point(lnkAttachments.Left, lnkAttachments.Bottom + 2)
        ' Added last, it lies under the panel's other controls; in front it can be seen and clicked.
        lnkAllAttachments.BringToFront()
    End Sub
    ''' <summary>
    ''' Shows the file viewer modally. Any error from the dialog is swallowed, and the Finally
    ''' disposes the form whether or not it closed normally.
    ''' </summary>
    Private Sub lnkAllAttachments_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAllAttachments.LinkClicked
        Dim frmFiles As New frmViewFiles
        Try
            frmFiles.ShowDialog(Me)
        Catch ex As Exception
        Finally
            frmFiles.Dispose()
        End Try
    End Sub
    Private Sub GetAccountLines(ByVal di As String, ByVal yr As String, ByVal ponum As String)
        Try
            Dim Pohx As String = _POData._PurchaseOrder.POHeaderRec.PohxNo

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Both grids send their Enter and Leave events to the shared TELTANORGridEnter and
    ''' TELTANORGridLeave helpers.
    ''' </summary>
    Private Sub qgPOPayments_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qgPOPayments.Enter
        TELTANORGridEnter(sender, e)
    End Sub

    Private Sub qgPOPayments_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qgPOPayments.Leave
        TELTANORGridLeave(sender, e)
    End Sub
    Private Sub qgPOPaymentDetail_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qgPOPaymentDetail.Enter
        TELTANORGridEnter(sender, e)
    End Sub

    Private Sub qgPOPaymentDetail_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qgPOPaymentDetail.Leave
        TELTANORGridLeave(sender, e)
    End Sub
#Region "Notes"
    ''' <summary>
    ''' Each completed bind rebuilds the detail rows, so the header numbers are written again
    ''' afterwards.
    ''' </summary>
    Private Sub qgPOPaymentDetail_DataBindingComplete(sender As System.Object, e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles qgPOPaymentDetail.DataBindingComplete
        NumberPayments()
    End Sub

    ''' <summary>
    ''' Resets all five note controls to a regular font and enables each note menu from its
    ''' permission. Only then does it stop if no PO is loaded, so with no PO the menus are plain and
    ''' gated by permission alone. One server call reports which note types exist; each existing
    ''' type is shown in bold, and the toolbar entries are bold if any type exists. Any exception
    ''' leaves the fonts as they were last set.
    ''' </summary>
    Private Sub CheckForNotes()
        Try
            mnuPONote.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            mnuRQNote.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            mnuPMNote.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            tsbNotes.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            tsmNotes.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            mnuPMNote.Enabled = (_USERSEC_GLNOTEPM.NoteMode <> UserSecurityManager.Note_Mode.Disabled)
            mnuPONote.Enabled = (_USERSEC_GLNOTEPO.NoteMode <> UserSecurityManager.Note_Mode.Disabled)
            mnuRQNote.Enabled = (_USERSEC_GLNOTERQ.NoteMode <> UserSecurityManager.Note_Mode.Disabled)
            ' This return comes after the font reset and permission checks but before any tooltip
            ' is written, so tooltips keep whatever text they had before.
            If _currPurchaseOrderRecord Is Nothing OrElse _currPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo Is Nothing Then Return

            ' RQ notes also need a numeric requisition number. A blank or non-numeric ReqNumber
            ' disables the item even when the user has permission.
            mnuRQNote.Enabled = (mnuRQNote.Enabled AndAlso IsNumeric(_currPurchaseOrderRecord._PurchaseOrder.ReqNumber))

            Dim myParms As New GlobalServerCalls.GetNotesExistSearchParms
            With myParms
                .Di = _currPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxDist
                .Yr = _currPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxYear
                .PONumber = _currPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo
                .RQNumber = _currPurchaseOrderRecord._PurchaseOrder.ReqNumber
                ' PM notes are keyed by the PO number, as mnuPMNote_Click also passes PohxNo.
                .PMNumber = _currPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo
            End With
            Dim myNotesExist As GlobalServerCalls.NotesExist = GlobalServerCalls.GetNotesExist(EntryPoint._MySocketProxy, myParms)
            With myNotesExist
                If .PONoteExists Then
                    mnuPONote.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                    mnuPONote.ToolTipText = "PO Note found"
                Else
                    mnuPONote.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                    mnuPONote.ToolTipText = "No PO Notes yet"
                End If
                If .RQNoteExists Then
                    mnuRQNote.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                    If IsNumeric(_currPurchaseOrderRecord._PurchaseOrder.ReqNumber) Then
                        mnuRQNote.ToolTipText = "RQ Note found"
                    End If
                Else
                    mnuRQNote.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                    If IsNumeric(_currPurchaseOrderRecord._PurchaseOrder.ReqNumber) Then
                        mnuRQNote.ToolTipText = "No RQ Notes yet"
                    End If
                End If
                If .PMNoteExists Then
                    mnuPMNote.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                    mnuPMNote.ToolTipText = "PM Note found"
                Else
                    mnuPMNote.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                    mnuPMNote.ToolTipText = "No PM Notes yet"
                End If
                If .PONoteExists Or .RQNoteExists Or .PMNoteExists Then
                    tsbNotes.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                    tsmNotes.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                Else
                    tsbNotes.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                    tsmNotes.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                End If
                ' These lines run after the note-status tooltips, so a disabled item shows why it
                ' is disabled instead. Its font can still be bold when notes of that type exist.
                If Not mnuPMNote.Enabled Then mnuPMNote.ToolTipText = "Permission to view PM notes has not been granted"
                If Not mnuPONote.Enabled Then mnuPONote.ToolTipText = "Permission to view PO notes has not been granted"
                If Not mnuRQNote.Enabled Then
                    If IsNumeric(_currPurchaseOrderRecord._PurchaseOrder.ReqNumber) Then
                        mnuRQNote.ToolTipText = "Permission to view RQ notes has not been granted"
                    Else
                        mnuRQNote.ToolTipText = "No Requisition"
                    End If
                End If

            End With

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Opens PO notes read-only for ViewOnly users and in update mode for every other mode. After
    ''' the dialog is disposed, CheckForNotes runs only in Enabled mode, so view-only use never
    ''' re-queries the server.
    ''' </summary>
    Private Sub mnuPONote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPONote.Click
        If _currPurchaseOrderRecord Is Nothing Then Exit Sub
        If _currPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo Is Nothing Then Exit Sub
        With _currPurchaseOrderRecord._PurchaseOrder.POHeaderRec
            Dim PONum As String = .PohxNo
            Dim PMDist As String = .PohxDist
            Dim PMYear As String = .PohxYear
            If _USERSEC_GLNOTEPO.NoteMode = UserSecurityManager.Note_Mode.ViewOnly Then
                _frmNotes = New frmNotes(DATA_FORM_MODE.ViewOnlyMode, "PO", PONum, PMYear, PMDist)
            Else
                _frmNotes = New frmNotes(DATA_FORM_MODE.UpdateMode, "PO", PONum, PMYear, PMDist)
            End If
            Try
                _frmNotes.ShowDialog(Me)
            Catch ex As Exception
            Finally
                _frmNotes.Dispose()
            End Try
            If _USERSEC_GLNOTEPO.NoteMode = UserSecurityManager.Note_Mode.Enabled Then CheckForNotes()
        End With
    End Sub
    ''' <summary>
    ''' Refuses only a blank ReqNumber; VB's Trim turns Nothing into an empty string, so Nothing is
    ''' refused too. The numeric requirement comes from CheckForNotes disabling this menu item. The
    ''' dialog is keyed by requisition number, district and year, and notes are rechecked afterwards
    ''' only in Enabled mode.
    ''' </summary>
    Private Sub mnuRQNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRQNote.Click
        If _currPurchaseOrderRecord Is Nothing Then Exit Sub
        If _currPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo Is Nothing Then Exit Sub
        Dim RQNum As String, myDist As String, myYear As String
        With _currPurchaseOrderRecord._PurchaseOrder
            If Trim(.ReqNumber) = "" Then
                MessageBox.Show("RQ notes cannot be viewed or added if the PO has no associated requisition.", "Notes", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            RQNum = .ReqNumber
            myDist = .POHeaderRec.PohxDist
            myYear = .POHeaderRec.PohxYear
        End With

        If _USERSEC_GLNOTERQ.NoteMode = UserSecurityManager.Note_Mode.ViewOnly Then
            _frmNotes = New frmNotes(DATA_FORM_MODE.ViewOnlyMode, "RQ", RQNum, myYear, myDist)
        Else
            _frmNotes = New frmNotes(DATA_FORM_MODE.UpdateMode, "RQ", RQNum, myYear, myDist)
        End If

        Try
            _frmNotes.ShowDialog(Me)
        Catch ex As Exception
        Finally
            _frmNotes.Dispose()
        End Try
        If _USERSEC_GLNOTERQ.NoteMode = UserSecurityManager.Note_Mode.Enabled Then CheckForNotes()
    End Sub
    ''' <summary>
    ''' Works like the PO handler but opens the "PM" note type, still keyed by the PO number,
    ''' district and year. Each handler reuses the shared _frmNotes field and disposes it before
    ''' returning.
    ''' </summary>
    Private Sub mnuPMNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPMNote.Click
        If _currPurchaseOrderRecord Is Nothing Then Exit Sub
        If _currPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo Is Nothing Then Exit Sub
        With _currPurchaseOrderRecord._PurchaseOrder.POHeaderRec
            Dim PONum As String = .PohxNo
            Dim PMDist As String = .PohxDist
            Dim PMYear As String = .PohxYear
            If _USERSEC_GLNOTEPM.NoteMode = UserSecurityManager.Note_Mode.ViewOnly Then
                _frmNotes = New frmNotes(DATA_FORM_MODE.ViewOnlyMode, "PM", PONum, PMYear, PMDist)
            Else
                _frmNotes = New frmNotes(DATA_FORM_MODE.UpdateMode, "PM", PONum, PMYear, PMDist)
            End If
            Try
                _frmNotes.ShowDialog(Me)
            Catch ex As Exception
            Finally
                _frmNotes.Dispose()
            End Try
            If _USERSEC_GLNOTEPM.NoteMode = UserSecurityManager.Note_Mode.Enabled Then CheckForNotes()
        End With
    End Sub
    ''' <summary>
    ''' Opens the drop-down of the toolbar button tsbNotes from the menu entry.
    ''' </summary>
    Private Sub tsmNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmNotes.Click
        tsbNotes.ShowDropDown()
    End Sub
#End Region

#Region "Hide Check Boxes"
    ''' <summary>
    ''' Reads colPayBalance from row RowCount - 3, the bottom row that NumberPayments numbers. For
    ''' example, with 5 rows it reads row 2. The result is 0 when there are two or fewer rows, when
    ''' the text does not parse, or when an exception is swallowed.
    ''' </summary>
    Private Function GetLastBalanceFromPaymentsGrid() As Double
        Try
            With qgPOPaymentDetail
                If .RowCount > 2 Then
                    Double.TryParse(.Rows(.RowCount - 3).Cells("colPayBalance").Value, GetLastBalanceFromPaymentsGrid)
                End If
            End With
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Clears intVisibleLineIndes, hides or shows account rows by status, and then moves the
    ''' selection. If the current account line's row is hidden and is not the first visible row, the
    ''' first visible row is clicked in code; with no visible row, the detail grid is emptied. It
    ''' sets booVisibleLines and always returns an empty string.
    ''' </summary>
    Public Function ProcessHideCheckBoxes() As String
        Dim intFirstVisibleIndex As Integer = -1
        intVisibleLineIndes = -1
        Try
            ' Rows are scanned bottom up, and the lowest visible index is kept. Each status with a
            ' box (C, F, P, L, R, O, N) is hidden while its box is ticked; any other status keeps
            ' its current visibility. Rows with no status are never counted as visible.
            For rws As Integer = qgPOPayments.RowCount - 1 To 0 Step -1
                If qgPOPayments.Item("colStatus", rws).Value IsNot Nothing Then
                    Select Case qgPOPayments.Item("colStatus", rws).Value.ToString
                        Case "C"
                            If qchkHideC.Checked = True Then
                                qgPOPayments.Rows(rws).Visible = False
                            Else
                                qgPOPayments.Rows(rws).Visible = True
                            End If
                        Case "F"
                            If qchkHideF.Checked = True Then
                                qgPOPayments.Rows(rws).Visible = False
                            Else
                                qgPOPayments.Rows(rws).Visible = True
                            End If
                        Case "P"
                            qgPOPayments.Rows(rws).Visible = Not qchkHideP.Checked
                        Case "L"
                            qgPOPayments.Rows(rws).Visible = Not qchkHideL.Checked
                        Case "R"
                            qgPOPayments.Rows(rws).Visible = Not qchkHideR.Checked
                        Case "O"
                            qgPOPayments.Rows(rws).Visible = Not qchkHideO.Checked
                        Case "N"
                            qgPOPayments.Rows(rws).Visible = Not qchkHideN.Checked
                    End Select
                    If qgPOPayments.Rows(rws).Visible Then
                        If intFirstVisibleIndex = -1 OrElse intFirstVisibleIndex > rws Then
                            intFirstVisibleIndex = rws
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
        Try
            ' AndAlso reads Rows only when the current line's row is not the first visible row. An
            ' index out of range throws, and the Catch below handles that case.
            If GetAccountRowIndex(CurrAccountLineNumber) <> intFirstVisibleIndex AndAlso Not qgPOPayments.Rows(GetAccountRowIndex(CurrAccountLineNumber)).Visible Then
                If intFirstVisibleIndex <> -1 Then
                    qgPOPayments.ClearSelection()
                    ' Calls the grid's CellClick handler directly for column 0 of the first
                    ' visible row, the same handler a click on that cell runs, and then marks that
                    ' row as selected.
                    Dim evargs As DataGridViewCellEventArgs = New DataGridViewCellEventArgs(0, intFirstVisibleIndex)
                    qgPOPayments_CellClick(qgPOPayments, evargs)
                    intVisibleLineIndes = intFirstVisibleIndex
                    qgPOPayments.Rows(intFirstVisibleIndex).Selected = True
                Else
                    qgPOPaymentDetail.DataSource = Nothing
                End If
            Else
                ' When nothing is visible, intFirstVisibleIndex is -1. Rows(-1) then throws, and
                ' the Catch clears the detail grid.
                ' Without the dataset the detail grid never has a DataSource: it is reloaded only when it is empty.
                If qgPOPaymentDetail.DataSource Is Nothing AndAlso (_UsePOPaymentsDataset OrElse qgPOPaymentDetail.RowCount = 0) Then
                    qgPOPayments.ClearSelection()
                    Dim evargs As DataGridViewCellEventArgs = New DataGridViewCellEventArgs(0, intFirstVisibleIndex)
                    qgPOPayments_CellClick(qgPOPayments, evargs)
                    intVisibleLineIndes = intFirstVisibleIndex
                    qgPOPayments.Rows(intFirstVisibleIndex).Selected = True
                End If
                intVisibleLineIndes = intFirstVisibleIndex
            End If
        Catch ex As Exception
            ' This fallback repeats the choice above: with no visible row the detail grid is
            ' emptied, and otherwise the first visible row is clicked and selected.
            If intFirstVisibleIndex = -1 Then
                qgPOPaymentDetail.DataSource = Nothing
            Else
                qgPOPayments.ClearSelection()
                Dim evargs As DataGridViewCellEventArgs = New DataGridViewCellEventArgs(0, intFirstVisibleIndex)
                qgPOPayments_CellClick(qgPOPayments, evargs)
                intVisibleLineIndes = intFirstVisibleIndex
                qgPOPayments.Rows(intFirstVisibleIndex).Selected = True
            End If
        End Try
        Try
            ' booVisibleLines is True exactly when at least one row that has a status is still
            ' visible.
            If intFirstVisibleIndex = -1 Then
                booVisibleLines = False
            Else
                booVisibleLines = True
            End If
        Catch ex As Exception
        End Try
        Return ""
    End Function
    ''' <summary>
    ''' Any of the seven boxes reruns ProcessHideCheckBoxes, which reads them all.
    ''' </summary>
    Private Sub qchkHideC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qchkHideC.CheckedChanged, qchkHideF.CheckedChanged, qchkHideP.CheckedChanged, qchkHideL.CheckedChanged, qchkHideR.CheckedChanged, qchkHideO.CheckedChanged, qchkHideN.CheckedChanged
        ProcessHideCheckBoxes()
    End Sub
#End Region

    Private Delegate Sub UpdateAcctClassClipText(ByVal clipText As String)
    Private Delegate Sub UpdateVendorTextDelegate(ByVal VendorNumber As String)
End Class
