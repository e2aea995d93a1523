' Handles the PV form's attachment and bulk-import toolbar and menu actions, plus grid cell
' tooltips. The attachment handler resolves the PV number, district and year from the current
' header record. It then either opens an attachments dialog set up from user-security strings or
' hands off to the older attachment tool. Bulk import defines seven import columns on qgPV, lets
' the user supply data, and appends one grid row per imported row. It routes the account through
' qacAccount to get its formatted text.
Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.WCFServices.Wrappers.MarshallerObjects

Partial Class frmPVInfoX
    Inherits System.Windows.Forms.Form

#Region " Declarations "

#Region " Detail Grid Column Names "

#End Region

#End Region

#Region " Control Events "

    Private Sub tsbAttachments_Click(sender As Object, e As EventArgs) Handles tsbAttachments.Click, tsmAttachments.Click

        Dim strPVNo As String = String.Empty
        ' Any exception while reading the header, such as when no record is loaded, is swallowed,
        ' so the value stays empty and the check below stops the action.
        Try
            strPVNo = CurrPVRecord.HeaderRecord.Value.AphdNo
        Catch ex As Exception
        End Try

        If String.IsNullOrWhiteSpace(strPVNo) Then
            DisplayStatus("The PV # could not be resolved.")
            Return
        End If

        ' These default to the user's district and year and are replaced by the record's values
        ' when the header can be read.
        Dim strDINo As String = TELTANORNetBase.TELTANORClass.UserDiNo
        Dim strYrNo As String = TELTANORNetBase.TELTANORClass.UserYear

        Try
            Dim PvRecord = CurrPVRecord.HeaderRecord.Value
            strDINo = PvRecord.AphdDiNo
            strYrNo = PvRecord.AphdYrNo
        Catch ex As Exception
        End Try

        If UserSecurityManager.USERSEC_ATCHNEW.UseAPIAttachments Then
            Dim strATCHSU As String
            strATCHSU = TELTANORClass.ProcessRequestForUSERSEC("ATCHSU", 1, 70)
            ' Padding to 72 characters lets the Mid calls below read a space instead of failing on
            ' a short reply; an empty reply becomes 72 spaces and reads as not "Y".
            strATCHSU = strATCHSU.PadRight(72, " ")

            Dim bolAttchSu As Boolean
            If Mid(strATCHSU, 1, 1) = "Y" Then
                bolAttchSu = True
            Else
                bolAttchSu = False
            End If

            'Get the file size permitted for attachments
            Dim strATTCHFS As String
            strATTCHFS = TELTANORClass.ProcessRequestForUSERSEC("ATTCHFS", 1, 70)
            strATTCHFS = strATTCHFS.PadRight(72, " ")

            Dim attParms As AttachmemtParms
            Dim lstParms As New List(Of AttachmemtParms)
            ' attParms2 receives the same parameter object only when attachments are not
            ' read-only; otherwise the dialog gets an empty list.
            Dim attParms2 As New List(Of AttachmemtParms)

            attParms = New AttachmemtParms

            attParms.DocType = "PV"
            attParms.DocRef = strPVNo
            attParms.SuperUserFlag = False

            If Mid(strATCHSU, 1, 1) = "Y" Then
                attParms.SuperUserFlag = True
            End If

            Dim strATTCHFSPV As String = TELTANORClass.ProcessRequestForUSERSEC("ATTFSPV", 1, 70)
            strATTCHFSPV = strATTCHFSPV.PadRight(72, " ")

            ' The PV-specific size wins whenever its first six characters are non-blank, and the
            ' general size is used only if it is numeric. With ATTFSPV blank and ATTCHFS starting
            ' "2048  ", DocSize is 2048; if neither applies, DocSize is left unset.
            If Mid(strATTCHFSPV, 1, 6).Trim <> "" Then
                attParms.DocSize = CInt(Mid(strATTCHFSPV, 1, 6).Trim)
            ElseIf IsNumeric(Mid(strATTCHFS, 1, 6).Trim) Then
                attParms.DocSize = CInt(Mid(strATTCHFS, 1, 6).Trim)
            End If

            lstParms.Add(attParms)

            If attchinfo.IsReadOnly = False Then
                attParms2.Add(attParms)
            End If

            Cursor.Current = Cursors.WaitCursor

            ' The district and year strings come from the record or the user defaults and must
            ' convert to integers here.
            Dim frm As New frmAttachments(TELTANORNetBase.TELTANORClass.UserName,
                                          Convert.ToInt32(strDINo),
                                          CurrentDistRecord.Name,
                                          Convert.ToInt32(strYrNo),
                                          lstParms, "APY",
                                          bolAttchSu, True, attParms2)
            ' The dialog is modal, so it is disposed only after the user closes it.
            frm.ShowDialog()
            frm.Dispose()
        Else
            ' The non-API path passes the same resolved PV, district and year values with the AP
            ' invoice document type.
            AttachmentsManager.LaunchAttachmentTool(AttachmentDocType.APInvoice, strDINo, strYrNo, strPVNo)
        End If

    End Sub

    Private Sub tsbImport_Click(sender As Object, e As EventArgs) Handles tsbImport.Click, tsmImport.Click
        BulkImport()
    End Sub

    Private Sub BulkImport()

        With qgPV

            ' ImportColumns must equal the number of column indexes configured below, 0 through 6.
            .ImportProcessEveryAcctLine = True

            .ImportColumns = 7

            .ImportColumnHeader(0) = "AcctClass"
            .ImportColumnDataName(0) = "AcctClass"
            .ImportColumnType(0) = TELTANORSystem.GUI.Controls.TELTANORGridNET.ColumnImportType.tAcct
            .ImportColumnStripAcct(0) = True
            .ImportColumnRequired(0) = True
            ' Min and max are both the district's account-class length, so only full-length
            ' accounts pass.
            .ImportColumnMinLen(0) = objDistrict.AcctclassLen
            .ImportColumnMaxLen(0) = objDistrict.AcctclassLen

            .ImportColumnHeader(1) = "$ Payment"
            .ImportColumnDataName(1) = STR_Payment
            .ImportColumnType(1) = TELTANORSystem.GUI.Controls.TELTANORGridNET.ColumnImportType.tNumeric
            .ImportColumnRequired(1) = True
            .ImportColumnMaxLen(1) = 10

            .ImportColumnHeader(2) = "Invoice Number (Old Description)"
            ' Data names are the keys later passed to ImportGetCellData, so each one here must
            ' match the name read in the row loop.
            .ImportColumnDataName(2) = STR_Description2
            .ImportColumnType(2) = TELTANORSystem.GUI.Controls.TELTANORGridNET.ColumnImportType.tString
            .ImportColumnRequired(2) = True
            .ImportColumnMaxLen(2) = 30

            .ImportColumnHeader(3) = "Additional Description"
            .ImportColumnDataName(3) = "Description2"
            .ImportColumnType(3) = TELTANORSystem.GUI.Controls.TELTANORGridNET.ColumnImportType.tString
            .ImportColumnRequired(3) = True
            .ImportColumnMaxLen(3) = 30

            .ImportColumnHeader(4) = STR_UseTax
            .ImportColumnDataName(4) = "UseTax"
            .ImportColumnType(4) = TELTANORSystem.GUI.Controls.TELTANORGridNET.ColumnImportType.tString
            .ImportColumnRequired(4) = True
            .ImportColumnMaxLen(4) = 1

            .ImportColumnHeader(5) = STR_1099Flag
            .ImportColumnDataName(5) = "Ten99Flag"
            .ImportColumnType(5) = TELTANORSystem.GUI.Controls.TELTANORGridNET.ColumnImportType.tString
            .ImportColumnRequired(5) = True
            .ImportColumnMaxLen(5) = 1

            .ImportColumnHeader(6) = "Discount"
            .ImportColumnDataName(6) = "Discount"
            .ImportColumnType(6) = TELTANORSystem.GUI.Controls.TELTANORGridNET.ColumnImportType.tString
            .ImportColumnRequired(6) = True
            .ImportColumnMaxLen(6) = 1

        End With

        ' Rows are added only when ImportUserData returns True; otherwise the grid is left
        ' unchanged.
        If qgPV.ImportUserData Then

            With qgPV

                For rowCount As Integer = 0 To .ImportRows - 1

                    'First column will be the acct#
                    .AddRow()

                    'Set the value on the qacacct control to handle the coa and capitolized account number
                    qacAccount.ClipText = .ImportGetCellData(rowCount, "AcctClass")

                    'Then set the value on the grid cell (acct) for that grid row based on what is returned in the accounts control
                    .Item(1, .RowCount - 2).Value = qacAccount.FormattedText

                    ' RowCount - 2 targets the row AddRow just created, one above the grid's last
                    ' row.
                    .Item(2, .RowCount - 2).Value = .ImportGetCellData(rowCount, STR_Payment)
                    .Item(3, .RowCount - 2).Value = .ImportGetCellData(rowCount, STR_Description2)
                    .Item(3, .RowCount - 2).ToolTipText = "This is the old description column."
                    .Item(4, .RowCount - 2).Value = .ImportGetCellData(rowCount, "Description2")
                    .Item(4, .RowCount - 2).ToolTipText = "This is the new description column."
                    ' The use-tax cell defaults to "N". It is then replaced by the first combo
                    ' item whose first character equals the imported value, so "Y" picks the item
                    ' starting with "Y", and an unmatched value keeps "N".
                    qgPV.SetCellValue(qgPV.Columns(COLN_UseTaxFlag).Index, .RowCount - 2, "N")

                    Dim cbo As DataGridViewComboBoxColumn = qgPV.Columns(qgPV.Columns(COLN_UseTaxFlag).Index)

                    For x As Integer = 0 To cbo.Items.Count - 1
                        If .ImportGetCellData(rowCount, "UseTax") = Mid(cbo.Items.Item(x).ToString, 1, 1) Then
                            qgPV.SetCellValue(qgPV.Columns(COLN_UseTaxFlag).Index, .RowCount - 2, cbo.Items.Item(x).ToString)
                            Exit For
                        End If
                    Next

                    ' The 1099 flag is copied as imported, without the combo matching used for use
                    ' tax.
                    .Item(7, .RowCount - 2).Value = .ImportGetCellData(rowCount, "Ten99Flag")


                    ' Only an exact "Y" gives True; blank, lowercase "y" or any other value gives
                    ' False.
                    .Item(8, .RowCount - 2).Value = CBool(IIf(.ImportGetCellData(rowCount, "Discount") = "Y", True, False))
                Next

            End With

            ' Forces a repaint so the appended rows show at once.
            qgPV.Invalidate()

        End If

    End Sub
#End Region

#Region " Private Enumerations "

#Region " Grid Information Enums "

    Private Enum AccountRowStatus
        NoAccount
        PartialAccount
        FullAccount
    End Enum

#End Region

#Region " Delegates "
    ''' <summary>
    ''' Signatures for passing a single string, an account clip text or a vendor number, to a
    ''' method.
    ''' </summary>
    Private Delegate Sub UpdateAcctClassClipText(clipText As String)
    Private Delegate Sub UpdateVendorTextDelegate(VendorNumber As String)
#End Region

#End Region


    Private Sub qgPV_CellMouseEnter(sender As Object, e As DataGridViewCellEventArgs) Handles qgPV.CellMouseEnter

        ' RowIndex -1 is the column header, which has no cell tooltip to set; errors while setting
        ' it are ignored.
        If (e.RowIndex <> -1) Then
            Try
                ' On hover, the cell's tooltip is overwritten with its column's tooltip, which
                ' replaces the per-cell text set during import.
                qgPV.Item(e.ColumnIndex, e.RowIndex).ToolTipText = qgPV.Columns(e.ColumnIndex).ToolTipText
            Catch ex As Exception
            End Try

        End If

    End Sub

End Class
