' Shows the payment history for one purchase order line: the header fields and account lines of
' the current purchase order fill the upper grid, and a server search keyed on district, year, PO
' number and line loads the payment detail grid. Load builds the status strips, icons and data,
' then sets search mode, in that order, because the mode switch uses the status strip manager
' without a null check. Toolbar clicks pass the button text to one dispatcher, guarded by a flag
' against re-entry. Double-clicking an account line changes POLineNo and reloads both grids.
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.GUI.Controls
Imports QSSNETSharedObjects

Public Class frmPOPayments
   ''' <summary>
   ''' Created lazily by DisplayMode or directly by SetUpStatusStrips; every message panel handler
   ''' checks it for Nothing before use.
   ''' </summary>
   Private _SSManager As TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager
   Private _numpadPlusDown As Boolean = False
   Private _TabDirectionBackward As Boolean = False
   ''' <summary>
   ''' Line number of the purchase order account to show, set before the form loads. GetPOPayments
   ''' reads it as a 1-based number and uses its last two characters in the payment search key.
   ''' </summary>
   Public POLineNo As String
#Region "Data Form Support Code"
   ''' <summary>
   ''' Shows the mode name plus any extra text in the status strip's mode panel, building the strips
   ''' first if needed. Errors during setup or display are swallowed, so a failure leaves the panel
   ''' unchanged.
   ''' </summary>
   Private Sub DisplayMode(ByVal theMode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE, Optional ByVal extraMessage As String = "")
      If _SSManager Is Nothing Then
         Try
            SetUpStatusStrips()
         Catch
         End Try
      End If
      Try
         _SSManager.DataAccessModePanel.Visible = True
         _SSManager.DataAccessModePanel.Text = ModeString(theMode) & extraMessage
      Catch
      End Try
   End Sub

   Private Sub SetUpStatusStrips()
      ' The manager is assigned before DisplayMode is called below, so DisplayMode finds it set
      ' and does not call back into this method.
      _SSManager = New TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager(Me)
      _SSManager.SetUpStatusStrips(True, True, True, True, True, True, True, True, True, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORStatusStripMode.HearsayPages, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.SEARCH)
      _SSManager.DataAccessModePanel.TextAlign = ContentAlignment.TopLeft
      DisplayMode(TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.SEARCH)
      AddMessagePanelHandlers()
   End Sub
#Region "Message Panel Support"
   Private Sub AddMessagePanelHandlers()
      Try
         AddHandler _SSManager.MessagePanel.Click, AddressOf MessagePanel_Click
         AddHandler _SSManager.MessagePanel.MouseUp, AddressOf MessagePanel_MouseUp
      Catch ex As Exception
      End Try
   End Sub

   ''' <summary>
   ''' Opens the full status message in a dialog; an empty message shows nothing.
   ''' </summary>
   Private Sub MessagePanel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
      Try
         Dim theMessage As String
         theMessage = _SSManager.getStatusMessage()
         If theMessage = "" Then Exit Sub
         ' Each ".  " (period plus two spaces) becomes a line break, so "Saved.  Posted." shows
         ' "Saved" and "Posted." on separate lines, with the first period dropped.
         MessageBox.Show(Replace(theMessage, ".  ", vbCrLf), "Status Message (Press Ctrl+C to Copy)", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
      Catch ex As Exception
      End Try
   End Sub

   Private Sub MessagePanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
      Try
         If e.Button = MouseButtons.Right Then
            ' The menu opens at the click point relative to the status strip that holds the panel.
            ContextMenuStrip_MessagePanel.Show(_SSManager.MessagePanel.Owner, New Point(e.X + _SSManager.MessagePanel.Bounds.X, e.Y + _SSManager.MessagePanel.Bounds.Y))
         End If
      Catch ex As Exception
      End Try
   End Sub

   ''' <summary>
   ''' Clear and Copy are enabled only when a status message exists, including when the manager has
   ''' not been built yet.
   ''' </summary>
   Private Sub ContextMenuStrip_MessagePanel_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip_MessagePanel.Opening
      Try
         If _SSManager Is Nothing Then
            cmsMessagePanel_Clear.Enabled = False
            cmsMessagePanel_Copy.Enabled = False
            Exit Sub
         End If

         If _SSManager.getStatusMessage() = "" Then
            cmsMessagePanel_Clear.Enabled = False
            cmsMessagePanel_Copy.Enabled = False
         Else
            cmsMessagePanel_Clear.Enabled = True
            cmsMessagePanel_Copy.Enabled = True
         End If

      Catch ex As Exception

      End Try

   End Sub

   Private Sub cmsMessagePanel_Clear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsMessagePanel_Clear.Click
      Try
         If _SSManager Is Nothing Then Exit Sub
         _SSManager.clearStatusMessage()
      Catch ex As Exception

      End Try
   End Sub


   Private Sub cmsMessagePanel_Copy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsMessagePanel_Copy.Click
      Try
         If _SSManager Is Nothing Then Exit Sub
         Dim theMessage As String
         theMessage = _SSManager.getStatusMessage()
         ' Clipboard.SetText rejects an empty string, so an empty message returns before the
         ' clipboard is cleared.
         If theMessage = "" Then Exit Sub
         My.Computer.Clipboard.Clear()
         My.Computer.Clipboard.SetText(theMessage)

      Catch ex As Exception

      End Try
   End Sub

#End Region
#End Region
   ''' <summary>
   ''' Fills the header text boxes from the shared purchase order and vendor data, binds the account
   ''' lines to the upper grid, selects the line named by POLineNo and searches for its payments.
   ''' The shared data must already hold the purchase order before this runs.
   ''' </summary>
   Private Sub GetPOPayments()
      Dim search As String = ""

      qtbReqNumber.Text = _POData._PurchaseOrder.ReqNumber
      qtbPONumber.Text = _POData._PurchaseOrder.POHeaderRec.PohxNo
      qtbDescription.Text = _POData._PurchaseOrder.POHeaderRec.PohxDesc
      qtbVendorNumber.Text = _POData._PurchaseOrder.POHeaderRec.PohxVeNo
      qtbAddlAddress.Text = _POData._PurchaseOrder.POHeaderRec.PohxVeAddrNo
      qtbVendorName.Text = Trim(_VendorData._SearchData.VendorName)
      _POPaymentsBindingSource.DataSource = _POData.PODetailAsDataset
      ' The account lines come from the first data table of the detail dataset.
      _POPaymentsBindingSource.DataMember = "Table1"
      qgPOPayments.DataSource = _POPaymentsBindingSource

      ' The account column header takes the district's account title and a fixed-width font, so
      ' account segments line up in columns.
      qgPOPayments.Columns("colAcctNumber").HeaderText = objDistrict.AcctTitle.Trim
      qgPOPayments.Columns("colAcctNumber").HeaderCell.Style.Font = New Font("Courier New", 9, FontStyle.Regular)
      qgPOPayments.Columns("colAcctNumber").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
      qgPOPayments.Columns("colAcctNumber").DefaultCellStyle.Font = New Font("Courier New", 9, FontStyle.Regular)

      qgPOPayments.Visible = True
      ' POLineNo is 1-based and grid rows are 0-based: line "0003" selects row 2.
      qgPOPayments.GoToRow(CInt(POLineNo) - 1)

      ' Key example: district "01", year "24", PO "12345" and line "0003" give "01241234503",
      ' since only the last two characters of the line are used.
      search = UserDiNo & UserYear & _POData._PurchaseOrder.POHeaderRec.PohxNo & Microsoft.VisualBasic.Right(POLineNo, 2)
      _POData.SearchPOPayment(_MySocketProxy, search)

   End Sub

   Private Sub SetupIcons()
      Me.Icon = GetTELTANORIcon("icoQSSACCOUNTSPAYABLE24")
      tsbChange.ToolTipText = "Change PO Payment [Ctrl+F9]"
      tsbChange.Image = GetTELTANORIcon("icoUP24").ToBitmap
      tsbInspect.ToolTipText = "Inspect PO Payment [Ctrl+F5]"
      tsbInspect.Image = GetTELTANORIcon("icoSEARCH224").ToBitmap

      tsbSaveandReturn.Image = GetTELTANORIcon("icoRETURN24").ToBitmap
      tsbSaveandReturn.ToolTipText = "Save and Return [F2]"
      tsbSaveandStay.Image = GetTELTANORIcon("icoFLOPPY24").ToBitmap
      tsbSaveandStay.ToolTipText = "Save and Stay [F9]"
      tsbAdd.Image = GetTELTANORIcon("icoCREATE24").ToBitmap
      tsbAdd.ToolTipText = "Add [Ctrl+F6]"
      tsbDelete.ToolTipText = "Delete PO Payment [Ctrl+F8]"
      tsbDelete.Image = GetTELTANORIcon("icoDELETE24").ToBitmap
      tsbCancel.ToolTipText = "Cancel [F12]"
      tsbCancel.Image = GetTELTANORIcon("icoKILLAPP24").ToBitmap

      tsbPrintScreen.ToolTipText = "Print Screen [F11]"
      tsbPrintScreen.Image = GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
      tsbGridOutput.Image = GetTELTANORIcon("icoTABLE24").ToBitmap
      tsbGridOutput.ToolTipText = "Grid Output [Shift + F11]"
      tsbInstaprint.Image = GetTELTANORIcon("icoWRITE24").ToBitmap
      tsbInstaprint.ToolTipText = "InstaPrint - [Ctrl + F11] "


      Me.cmsMessagePanel_Clear.Image = GetTELTANORIcon("icoERASE16").ToBitmap
      Me.cmsMessagePanel_Copy.Image = GetTELTANORIcon("icoCOPY116").ToBitmap

   End Sub

   ''' <summary>
   ''' INSERT and any mode other than CHANGE show or hide the edit buttons together and update the
   ''' mode panel. CHANGE instead disables this form's toolbar and opens the change form for the
   ''' current row, with its record navigation buttons hidden and the row's account number as its
   ''' title.
   ''' </summary>
   Private Sub cmdPOMode(ByVal FormMode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE)
      _SSManager.DataAccessModePanel.Visible = True
      If FormMode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.INSERT Then
         DisplayMode(TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.INSERT)
         tsbSaveandStay.Visible = True
         tsbSaveandReturn.Visible = True
         tsbAdd.Visible = True
         tsbInspect.Enabled = True
         tsbDelete.Visible = True

      ElseIf FormMode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.CHANGE Then

         tsPOPayments.Enabled = False
         frmChangePOPayment.tsbFirst.Visible = False
         frmChangePOPayment.tsbPrevious.Visible = False
         frmChangePOPayment.tsbNext.Visible = False
         frmChangePOPayment.tsbLast.Visible = False

         frmChangePOPayment.Text = qgPOPayments.GetCellValue(qgPOPayments.Columns("colAcctNumber").Index, qgPOPayments.GetCurrentRow)
         frmChangePOPayment.Show()

      Else
         DisplayMode(TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.SEARCH)
         tsbSaveandStay.Visible = False
         tsbSaveandReturn.Visible = False
         tsbAdd.Visible = False
         tsbInspect.Enabled = False
         tsbDelete.Visible = False
      End If
   End Sub

   ''' <summary>
   ''' Set while a command runs, so a second command arriving before the first returns is ignored.
   ''' </summary>
   Private cmdMutex As Boolean = False
   ''' <summary>
   ''' Receives toolbar button text; each text must match a Case label exactly, and any other text
   ''' does nothing. Each command maps to a mode as written below.
   ''' </summary>
   Private Sub cmdCentral(ByVal strCommand As String)

      If cmdMutex Then Exit Sub
      cmdMutex = True
      Select Case strCommand
         Case "Add"
            cmdPOMode(TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.CHANGE)
         Case "Inspect"
            cmdPOMode(TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.SEARCH)
         Case "Change"
            cmdPOMode(TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.INSERT)
         Case "Cancel"
            Me.Close()
         Case "GridOutput"
            qgPOPaymentDetail.OutputGrid()
         Case "Instaprint"
            ' Instaprint has no action here.
            Exit Select
         Case Else

      End Select
      cmdMutex = False
   End Sub

   Private Sub frmPOPayments_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
      ' Called with an empty title and True, in contrast to the registration with the "PO Payment"
      ' title at the end of Load.
      WindowMenu_Add(Me, "", True)
      Try
         RemoveHandlersForTELTANORTextBoxKeyup(Me)
      Catch ex As Exception

      End Try

   End Sub

   Private Sub frmPOPayments_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

      ' The attachments link is shown only when the server reports the "QDBI" data type.
      If _MySocketProxy.ServerDataType.Trim = "QDBI" Then
         lnkAttachments.Visible = True
      Else
         lnkAttachments.Visible = False
      End If

      lnkAttachments.Text = "View/Add Attachment(s)"
      SetUpStatusStrips()
      SetupIcons()
      GetPOPayments()
      ' Starts in search mode with the edit buttons hidden; this needs the status strips built
      ' above.
      cmdPOMode(TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.SEARCH)

      SetupGridColumnHeaderAlignments(qgPOPaymentDetail)

      SetupGridColumnHeaderAlignments(qgPOPayments)

      Try
         AddHandlersForTELTANORTextBoxKeyup(Me)
      Catch ex As Exception

      End Try
      WindowMenu_Add(Me, "PO Payment")
   End Sub

   ''' <summary>
   ''' Shades every cell of rows whose colPayRecStat is "A" with Fixed_Column_Color. Other rows are
   ''' set back to the normal or alternating colour explicitly, since a colour set on a cell's own
   ''' style stays until replaced: row 4 (even) gets the default back colour, row 5 the alternating
   ''' one.
   ''' </summary>
   Private Sub qgPOPaymentDetail_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles qgPOPaymentDetail.CellPainting
      Dim senderGrid As TELTANORGridNET = CType(sender, TELTANORGridNET)

      ' Header cells have index -1 and are left to default painting.
      If e.ColumnIndex > -1 And e.RowIndex > -1 Then
         If qgPOPaymentDetail.GetCellValue(qgPOPaymentDetail.Columns("colPayRecStat").Index, e.RowIndex) = "A" Then
            senderGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = Fixed_Column_Color
         Else
            If e.RowIndex Mod 2 = 0 Then
               senderGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = qgPOPaymentDetail.DefaultCellStyle.BackColor
            Else
               senderGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = qgPOPaymentDetail.AlternatingRowsDefaultCellStyle.BackColor
            End If
         End If
      End If

   End Sub
   Private Sub qgPOPaymentDetail_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles qgPOPaymentDetail.RowPostPaint

      ' Writes a 1-based row number into the row header area, 15 pixels from the left and 3 from
      ' the top of the row.
      Using b As SolidBrush = New SolidBrush(qgPOPaymentDetail.RowHeadersDefaultCellStyle.ForeColor)

         e.Graphics.DrawString((e.RowIndex + 1).ToString(), e.InheritedRowStyle.Font, b, _
            e.RowBounds.Location.X + 15, e.RowBounds.Location.Y + 3)

      End Using

   End Sub
   ''' <summary>
   ''' Takes the new line number from the account entry at the clicked row's index, then reloads the
   ''' form. A header double-click (row -1) keeps the current line number but still reloads.
   ''' </summary>
   Private Sub qgPOPayments_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgPOPayments.CellDoubleClick
      Dim rIndex As Integer = -1
      rIndex = e.RowIndex
      If rIndex >= 0 Then
         CType(sender, TELTANORGridNET).GoToRow(rIndex)
         POLineNo = _POData._PurchaseOrder.AccountInfo(rIndex).POAcctLine
      End If
      GetPOPayments()
   End Sub

   Private Sub qgPOPayments_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles qgPOPayments.RowPostPaint
      Using b As SolidBrush = New SolidBrush(qgPOPayments.RowHeadersDefaultCellStyle.ForeColor)
         e.Graphics.DrawString((e.RowIndex + 1).ToString(), e.InheritedRowStyle.Font, b, e.RowBounds.Location.X + 15, e.RowBounds.Location.Y + 3)
      End Using
   End Sub

   ''' <summary>
   ''' Routes toolbar clicks by the button's Text, not its name.
   ''' </summary>
   Private Sub tsPOPayments_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsPOPayments.ItemClicked
      cmdCentral(e.ClickedItem.Text)
   End Sub

   ''' <summary>
   ''' Column sorting is turned off each time the detail grid is bound, and header alignment is
   ''' applied again.
   ''' </summary>
   Private Sub qgPOPaymentDetail_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles qgPOPaymentDetail.DataBindingComplete
        ' Disable sorting
        For Each column As DataGridViewColumn In qgPOPaymentDetail.Columns
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        SetupGridColumnHeaderAlignments(qgPOPaymentDetail)
    End Sub


    Private Sub tsbGridOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbGridOutput.Click
        qgPOPaymentDetail.OutputGrid()
    End Sub

   Private Sub qgPOPayments_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgPOPayments.CellContentClick

   End Sub

   Private Sub qgPOPayments_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles qgPOPayments.DataBindingComplete
        SetupGridColumnHeaderAlignments(qgPOPayments)
    End Sub

   ''' <summary>
   ''' Key handling is left to the shared form handler; the check after it takes no action.
   ''' </summary>
   Private Sub form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
      HandleFormKeyDown(sender, e)
      If (e.SuppressKeyPress = True) Then
         'Just in case they do not want us to handle the key down at all.
      End If
   End Sub

   Private Sub lnkAttachments_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAttachments.LinkClicked
      Try
         Dim viewFilesForm As New frmViewFilesQuick
         ' Opens the attachment viewer for the PO number shown in the header, in the user's
         ' district and year; any error is swallowed.
         viewFilesForm.GetAttachmentData(1, qtbPONumber.Text, UserDiNo, UserYear)
         viewFilesForm.Show()
      Catch ex As Exception

      End Try
   End Sub
   ''' <summary>
   ''' Both grids use the same shared enter and leave handlers.
   ''' </summary>
   Private Sub qgPOPayments_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgPOPayments.Enter

      TELTANORGridEnter(sender, e)

   End Sub
   Private Sub qgPOPayments_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgPOPayments.Leave

      TELTANORGridLeave(sender, e)

   End Sub
   Private Sub qgPOPaymentDetail_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgPOPaymentDetail.Enter

      TELTANORGridEnter(sender, e)

   End Sub
   Private Sub qgPOPaymentDetail_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgPOPaymentDetail.Leave

      TELTANORGridLeave(sender, e)

   End Sub

End Class
