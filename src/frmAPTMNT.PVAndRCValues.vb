' Fills the accounts-payable transaction form from data already loaded into _APTMNTData and
' _PVData, and sets up the Local Use entry from user-security records. SetValues is the entry
' point: it sends RC, PO and CL transactions to their own fill methods and handles every other
' type itself. SetValues and SetRCValues follow the same order: reset, fill the header fields,
' look up the batch, show the vendor, set the change button, bind the detail grid with budget
' balances, then list warrant numbers. GetUserSecurityPV reads the "PVLU" security records and
' decides whether Local Use is typed into a text box or picked from a combo box.
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmAPTMNT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets up Local Use from the "PVLU" security record. When validate_dataentry is "R", the text
    ''' box is used. Otherwise, the combo box is filled from the list records "PVLU01" to "PVLU04".
    ''' </summary>
    Private Sub GetUserSecurityPV()

        ' The field label and max_length loaded here are used on both paths below, including the
        ' text-box fallback in the list branch.
        _PVLUUserSec.LoadUserSec(TELTANORClass.ProcessRequestForUSERSEC("PVLU", 1, 70))

        qlLocalUse.Text = Trim(_PVLUUserSec.field_label.ToString) & ":"
        ' The combo starts hidden; the list branch later checks this flag to tell whether any list
        ' record has supplied items yet.
        qcbLocalUse.Visible = False

        If _PVLUUserSec.validate_dataentry = "R" Then

            ' display text box 
            qtbLocalUse.Text = _PVData._PVHeaderData.PVHeader.AphdLocalUse
            qtbLocalUse.MaxLength = _PVLUUserSec.max_length.ToString
            Dim x As Integer
            Dim RangeFld As String
            Dim AllSpaces As String

            ' Builds the range field names "PVLU01" to "PVLU03"; for example, x = 2 gives
            ' "PVLU02".
            For x = 1 To 3
                RangeFld = "PVLU" & String.Format("{0:00}", x)
                ' Blanks the 48-character range record before each load, so the all-spaces test
                ' below reflects the record read on this pass.
                _PVLURangeUserSec.all_data = New String(CType(" ", Char), 48)
                _PVLURangeUserSec.LoadUserSec(TELTANORClass.ProcessRequestForUSERSEC(RangeFld, 1, 70))

                AllSpaces = New String(CType(" ", Char), 48)
                If Not _PVLURangeUserSec.ToString = AllSpaces Then
                    Select Case x
                        Case 1
                            Trim(Strings.Left(_PVLURangeUserSec.range_one.ToString, 8))
                            Trim(Strings.Right(_PVLURangeUserSec.range_one.ToString, 8))
                            Trim(Strings.Left(_PVLURangeUserSec.range_two.ToString, 8))
                            Trim(Strings.Right(_PVLURangeUserSec.range_two.ToString, 8))
                            Trim(Strings.Left(_PVLURangeUserSec.range_three.ToString, 8))
                            Trim(Strings.Right(_PVLURangeUserSec.range_three.ToString, 8))


                        Case 2
                            Trim(Strings.Left(_PVLURangeUserSec.range_one.ToString, 8))
                            Trim(Strings.Right(_PVLURangeUserSec.range_one.ToString, 8))
                            Trim(Strings.Left(_PVLURangeUserSec.range_two.ToString, 8))
                            Trim(Strings.Right(_PVLURangeUserSec.range_two.ToString, 8))
                            Trim(Strings.Left(_PVLURangeUserSec.range_three.ToString, 8))
                            Trim(Strings.Right(_PVLURangeUserSec.range_three.ToString, 8))


                        Case 3
                            Trim(Strings.Left(_PVLURangeUserSec.range_one.ToString, 8))
                            Trim(Strings.Right(_PVLURangeUserSec.range_one.ToString, 8))
                            Trim(Strings.Left(_PVLURangeUserSec.range_two.ToString, 8))
                            Trim(Strings.Right(_PVLURangeUserSec.range_two.ToString, 8))
                            Trim(Strings.Left(_PVLURangeUserSec.range_three.ToString, 8))
                            Trim(Strings.Right(_PVLURangeUserSec.range_three.ToString, 8))

                    End Select
                End If
            Next
        Else
            ' Empties the combo before the list records are read, so items from an earlier call do
            ' not pile up.
            qcbLocalUse.Clear()


            Dim x As Integer
            Dim RangeFld As String
            Dim AllSpaces As String

            For x = 1 To 4
                RangeFld = "PVLU" & String.Format("{0:00}", x)

                ' List records are 56 characters wide, compared with 48 for range records. The
                ' record is blanked before each load, like the range record above.
                _PVLUListUserSec.all_data = New String(CType(" ", Char), 56)
                _PVLUListUserSec.LoadUserSec(TELTANORClass.ProcessRequestForUSERSEC(RangeFld, 1, 70))

                AllSpaces = New String(CType(" ", Char), 56)
                ' A record that is not blank holds up to seven 8-character entries; set_one to
                ' set_seven are each checked separately.
                If Not _PVLUListUserSec.ToString = AllSpaces Then


                    ' Slots that hold eight spaces are empty and are skipped. Filled slots are
                    ' added trimmed, so the combo shows no padding.
                    If _PVLUListUserSec.set_one.ToString <> "        " Then
                        qcbLocalUse.AddItem(Trim(_PVLUListUserSec.set_one.ToString))
                    End If

                    If _PVLUListUserSec.set_two.ToString <> "        " Then
                        qcbLocalUse.AddItem(Trim(_PVLUListUserSec.set_two.ToString))
                    End If

                    If _PVLUListUserSec.set_three.ToString <> "        " Then
                        qcbLocalUse.AddItem(Trim(_PVLUListUserSec.set_three.ToString))
                    End If

                    If _PVLUListUserSec.set_four.ToString <> "        " Then
                        qcbLocalUse.AddItem(Trim(_PVLUListUserSec.set_four.ToString))
                    End If

                    If _PVLUListUserSec.set_five.ToString <> "        " Then
                        qcbLocalUse.AddItem(Trim(_PVLUListUserSec.set_five.ToString))
                    End If

                    If _PVLUListUserSec.set_six.ToString <> "        " Then
                        qcbLocalUse.AddItem(Trim(_PVLUListUserSec.set_six.ToString))
                    End If

                    If _PVLUListUserSec.set_seven.ToString <> "        " Then
                        qcbLocalUse.AddItem(Trim(_PVLUListUserSec.set_seven.ToString))
                    End If

                    ' Once any list record is non-blank, the combo replaces the text box, even if
                    ' every slot in that record was empty.
                    qtbLocalUse.Visible = False
                    qcbLocalUse.Visible = True
                Else
                    ' A blank record before any list has been shown, for example a blank "PVLU01",
                    ' falls back to the text box and stops reading. A blank record after the combo
                    ' is already showing is skipped, and the loop continues.
                    If Not qcbLocalUse.Visible Then
                        qtbLocalUse.MaxLength = _PVLUUserSec.max_length.ToString
                        qtbLocalUse.Visible = True
                        qcbLocalUse.Visible = False

                        Exit For
                    End If

                End If
            Next

            ' Selects the first item by default. In edit mode, it then looks for an item equal to
            ' the stored Local Use value. The match is exact against the trimmed item text, so
            ' when nothing matches, index 0 stays selected.
            If qcbLocalUse.ListCount > 0 Then
                qcbLocalUse.SelectedIndex = 0
                If _PVMode = DATA_FORM_MODE.EDIT_MODE Then
                    For idx As Integer = 0 To qcbLocalUse.ListCount - 1
                        If _PVData._PVHeaderData.PVHeader.AphdLocalUse = qcbLocalUse.List(idx).ToString Then
                            qcbLocalUse.SelectedIndex = idx
                            Exit For
                        End If
                    Next
                End If
            End If


        End If

    End Sub
    ''' <summary>
    ''' Fills the form from the loaded transaction. RC, PO and CL each use their own method and
    ''' return at once. Any other type is filled from the APTMNT header and detail data below.
    ''' </summary>
    Private Sub SetValues()

       
        If _TnxType = "RC" Then
            SetRCValues()
            Exit Sub
        ElseIf _TnxType = "PO" Then
            SetPOValues()
            Exit Sub
        ElseIf _TnxType = "CL" Then
            SetCLValues()
            Exit Sub
        End If


        ' Any failure is written to the console and shown to the user; the form can be left partly filled.
        Try
            ' Resets the form first, so values from a previously shown transaction do not survive
            ' into fields this method leaves untouched.
            ResetValues()

            qtbTNXNo.Text = _APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdNo
            TeltanorLabel1.Text = _TnxType & " #:"

            CheckTheHoldBox(HPYesNoToBoolean(_APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdHoldFlag))

            ' The paid date is shown only when it parses as a date and is not the zero date. In
            ' every other case the label is hidden.
            If IsDate(_APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdDatePaid) Then
                If Not isZeroDate(_APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdDatePaid) Then
                    lblDatePaid.Visible = True
                    lblDatePaid.Text = "Date Paid: " & FormatTELTANORDateString(_APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdDatePaid)
                Else
                    lblDatePaid.Visible = False
                End If
            Else
                lblDatePaid.Visible = False
            End If

            If Not isZeroDate(_APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdInvDate) Then
                qdpInvoiceDate.Value = _APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdInvDate
            Else
                qdpInvoiceDate.ClearDate()
            End If

            ' Pads the batch to four digits; for example, a numeric batch of 12 becomes "0012".
            ' GetBatchInfo fills _BatchData, which is read on the next lines, so it must run
            ' first.
            _BatchNumber = Format(_APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdBatch, "0000")
            GetBatchInfo(_BatchNumber)
            _BatchDesc = _BatchData.strBatchDesc
            If _BatchDesc <> "" Then
                qtbBatchNumber.Text = _BatchNumber & " - " & _BatchData.strBatchDesc
            Else
                ' An empty batch description is taken to mean the batch lookup found nothing.
                qtbBatchNumber.Text = _BatchNumber & " not found"
            End If

            qtbLocalUse.Text = _APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdLocalUse

            UcVendorDisplay1.VendorNumber = _APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdViVe
            DisplayVendorData()
            ' Moves the splitter to just below the vendor display plus the audit label height. It
            ' is assigned only when the value differs.
            If SplitContainer1.SplitterDistance <> (UcVendorDisplay1.Top + UcVendorDisplay1.Height + lblAuditInfo.Height) Then
                SplitContainer1.SplitterDistance = (UcVendorDisplay1.Top + UcVendorDisplay1.Height + lblAuditInfo.Height)
            End If

            ' The mileage flag "M" is shown as "Y"; every other flag value is shown as stored.
            If _APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdMileageFlag = "M" Then
                qtbMileage.Text = "Y"
            Else
                qtbMileage.Text = _APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdMileageFlag
            End If
            qtbDescription.Text = _APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdViInv
            ' The "0.0#" format always shows at least one decimal place; for example, 2 shows as
            ' "2.0" and 2.5 as "2.5".
            qtbDiscount.Text = Format(UcVendorDisplay1.VendorDiscountPct, "0.0#")

            ' The Change button is enabled only when the batch environment is set, open batches
            ' exist, the form is in view mode and the application is writable.
            If _BatchData.booEnvironmentSet Then
                LoadOpenBatches()
                tsbChange.Enabled = (qcbBatchNumber.Items.Count > 0 AndAlso
                     Mode = DATA_FORM_MODE.VIEW_MODE AndAlso SystemSecurityManager.IsApplicationWritable())
            Else
                ' Without a batch environment, all batch controls are hidden, and the label on the
                ' next line is shown instead.
                qcbBatchRefresh.Visible = False
                qcbBatchNumber.Visible = False
                qtbBatchNumber.Visible = False
            End If

            lblBatchEnvironment.Visible = Not (_BatchData.booEnvironmentSet)

            If tsbChange.Enabled Then
                ' Narrows an enabled Change button to users who hold at least one of the three
                ' move permissions. The regular-to-regular permission also requires a writable
                ' application.
                tsbChange.Enabled = _APTMNTUserSec.allow_move_9xxx_to_regularAP Or _
                                    _APTMNTUserSec.allow_move_held_transaction Or _
                                    (_APTMNTUserSec.allow_move_regular_to_regularAP AndAlso SystemSecurityManager.IsApplicationWritable())
            End If

            Dim Balance() As String
            ' Grid and balance errors are caught here and only written to the console. This lets
            ' the warrant section below still run after such a failure.
            Try
                ' Builds one account class per detail row, in row order, so each balance returned
                ' by GetBalance lines up with the grid row of the same index.
                Dim Acct(UBound(_APTMNTData._APTMNTDetailData)) As String
                Dim idx As Integer
                For idx = 0 To UBound(_APTMNTData._APTMNTDetailData)
                    Acct(idx) = _APTMNTData._APTMNTDetailData(idx).APTMNTDetail.ApdtAcctclass
                Next

                Balance = GlobalServerCalls.BalanceAmt.GetBalance(_TnxType, TELTANORClass.UserDiNo, _CurrFY2, Acct)

                qgPV.ClearGrid()
                qgPV.Visible = True

                ' Binds the grid to "Table1" of the transaction dataset through the binding
                ' source, then restyles the account column header.
                _PVDetailBindingSource.DataSource = _APTMNTData.APTMNTInfoAsDataset
                _PVDetailBindingSource.DataMember = "Table1"
                qgPV.DataSource = _PVDetailBindingSource

                qgPV.Columns("colAcctNumber").HeaderText = objDistrict.AcctTitle.Trim
                qgPV.Columns("colAcctNumber").HeaderCell.Style.Font = New Drawing.Font("Courier New", 9, Drawing.FontStyle.Regular)
                qgPV.Columns("colAcctNumber").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                Populate1099Flags()

                ' calculate and set the budget balances for the accounts
                Dim rw As Integer
                ' Writes a budget balance only for rows that have a detail number. Row rw gets
                ' Balance(rw) only when that entry exists and is numeric, so a short or
                ' non-numeric result leaves the cell untouched.
                For rw = 0 To UBound(_APTMNTData._APTMNTDetailData)
                    ' if we have DB records, set the values in the grid
                    If Not _APTMNTData._APTMNTDetailData(rw).APTMNTDetail.ApdtNo Is Nothing Then
                        If Not Balance Is Nothing AndAlso Balance.Length > rw AndAlso IsNumeric(Balance(rw)) Then
                            qgPV.SetCellValue(qgPV.Columns("colBdgBal").Index, rw, CType(Balance(rw), Decimal))
                        End If
                    End If
                Next

            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try

            If Not _APTMNTData._APTMNTDetailData Is Nothing Then

                ' lets do the warrant stuff
                For idx As Integer = 0 To _APTMNTData._APTMNTDetailData.Length - 1
                    ' Collects each distinct warrant number from the detail rows, in first-seen
                    ' order. The first one is then selected, and the label shows it.
                    Dim WrNo As String = _APTMNTData._APTMNTDetailData(idx).APTMNTDetail.ApdtWrNo

                    If Not qcbWarrantNo.Items.Contains(WrNo) Then
                        qcbWarrantNo.Items.Add(WrNo)
                    End If
                Next
                If qcbWarrantNo.Items.Count > 0 Then
                    qcbWarrantNo.SelectedIndex = 0
                End If

                qlWarrantNo.Text = qcbWarrantNo.Text

            End If
        Catch ex As Exception
            ' Outer failures are both logged and shown to the user; fields filled before the error
            ' keep their values.
            Console.WriteLine(ex.Message)
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Fills the form for an RC transaction. It follows the same steps as SetValues, but reads the
    ''' RC header and RC detail data.
    ''' </summary>
    Private Sub SetRCValues()


        Try
            ResetValues()

            ' The transaction number, hold flag, dates and batch come from the RC header fields
            ' rather than the APTMNT header.
            qtbTNXNo.Text = _APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.No
            TeltanorLabel1.Text = _TnxType & " #:"

            CheckTheHoldBox(HPYesNoToBoolean(_APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.Hold))


            If IsDate(_APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.DatePaid) Then
                If Not isZeroDate(_APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.DatePaid) Then
                    lblDatePaid.Visible = True
                    lblDatePaid.Text = "Date Paid: " & FormatTELTANORDateString(_APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.DatePaid)
                Else
                    lblDatePaid.Visible = False
                End If
            Else
                lblDatePaid.Visible = False
            End If

            If Not isZeroDate(_APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.InvDate) Then
                qdpInvoiceDate.Value = _APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.InvDate
            Else
                qdpInvoiceDate.ClearDate()
            End If

            _BatchNumber = Format(_APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.Batch, "0000")
            GetBatchInfo(_BatchNumber)
            _BatchDesc = _BatchData.strBatchDesc
            If _BatchDesc <> "" Then
                qtbBatchNumber.Text = _BatchNumber & " - " & _BatchData.strBatchDesc
            Else
                qtbBatchNumber.Text = _BatchNumber & " not found"
            End If

            ' RC data has no Local Use or mileage value here, so both fields are cleared instead
            ' of filled.
            qtbLocalUse.Text = ""

            UcVendorDisplay1.VendorNumber = _APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.VeNo
            DisplayVendorData()
            If SplitContainer1.SplitterDistance <> (UcVendorDisplay1.Top + UcVendorDisplay1.Height + lblAuditInfo.Height) Then
                SplitContainer1.SplitterDistance = (UcVendorDisplay1.Top + UcVendorDisplay1.Height + lblAuditInfo.Height)
            End If

            qtbMileage.Text = ""

            ' The description box shows the RC invoice number.
            qtbDescription.Text = _APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.InvNo

            qtbDiscount.Text = Format(UcVendorDisplay1.VendorDiscountPct, "0.0#")

            ' Same Change-button rule as SetValues: batch environment, open batches, view mode and
            ' a writable application, then the move permissions.
            If _BatchData.booEnvironmentSet Then
                LoadOpenBatches()
                tsbChange.Enabled = (qcbBatchNumber.Items.Count > 0 AndAlso
                     Mode = DATA_FORM_MODE.VIEW_MODE AndAlso SystemSecurityManager.IsApplicationWritable())
            Else
                qcbBatchRefresh.Visible = False
                qcbBatchNumber.Visible = False
                qtbBatchNumber.Visible = False
            End If

            lblBatchEnvironment.Visible = Not (_BatchData.booEnvironmentSet)

            If tsbChange.Enabled Then
                tsbChange.Enabled = _APTMNTUserSec.allow_move_9xxx_to_regularAP Or _
                                    _APTMNTUserSec.allow_move_held_transaction Or _
                                    (_APTMNTUserSec.allow_move_regular_to_regularAP AndAlso SystemSecurityManager.IsApplicationWritable())
            End If

            Dim Balance() As String
            Try
                ' One account class per RC detail row, in row order, so Balance(rw) matches grid
                ' row rw.
                Dim Acct(UBound(_APTMNTData._APTMNTRCDetailData)) As String
                Dim idx As Integer
                For idx = 0 To UBound(_APTMNTData._APTMNTRCDetailData)
                    Acct(idx) = _APTMNTData._APTMNTRCDetailData(idx).APTMNTRCDetail.Acctclass
                Next

                Balance = GlobalServerCalls.BalanceAmt.GetBalance(_TnxType, TELTANORClass.UserDiNo, _CurrFY2, Acct)

                qgPV.ClearGrid()
                qgPV.Visible = True

                _PVDetailBindingSource.DataSource = _APTMNTData.APTMNTInfoAsDataset
                _PVDetailBindingSource.DataMember = "Table1"
                qgPV.DataSource = _PVDetailBindingSource

                qgPV.Columns("colAcctNumber").HeaderText = objDistrict.AcctTitle.Trim
                qgPV.Columns("colAcctNumber").HeaderCell.Style.Font = New Drawing.Font("Courier New", 9, Drawing.FontStyle.Regular)
                qgPV.Columns("colAcctNumber").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                Populate1099Flags()

                ' calculate and set the budget balances for the accounts
                Dim rw As Integer
                ' As in SetValues, only rows with a detail number and a numeric balance entry get
                ' a budget balance.
                For rw = 0 To UBound(_APTMNTData._APTMNTRCDetailData)
                    ' if we have DB records, set the values in the grid
                    If Not _APTMNTData._APTMNTRCDetailData(rw).APTMNTRCDetail.No Is Nothing Then
                        If Not Balance Is Nothing AndAlso Balance.Length > rw AndAlso IsNumeric(Balance(rw)) Then
                            qgPV.SetCellValue(qgPV.Columns("colBdgBal").Index, rw, CType(Balance(rw), Decimal))
                        End If
                    End If
                Next

            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try

            ' lets do the warrant stuff

            Dim WrNo As String = _APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.WrNo
            ' RC transactions supply a single warrant number from the header rather than one per
            ' detail row. It is added only if the combo does not already hold it.
            If Not qcbWarrantNo.Items.Contains(WrNo) Then
                qcbWarrantNo.Items.Add(WrNo)

            End If
            If qcbWarrantNo.Items.Count > 0 Then
                qcbWarrantNo.SelectedIndex = 0
            End If

            qlWarrantNo.Text = qcbWarrantNo.Text


        Catch ex As Exception
            ' Outer failures are logged and shown; the form can be left partly filled.
            Console.WriteLine(ex.Message)
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

End Class
