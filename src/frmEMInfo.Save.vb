Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.Databases
Imports TELTANORSystem.WCFServices.Wrappers
Imports TELTANORSystem.WCFServices.Wrappers.MarshallerObjects
Partial Public Class frmEMInfo
    Inherits System.Windows.Forms.Form


    Private Sub mnuSaveAndReturn_Click(sender As Object, e As EventArgs) Handles mnuSaveAndReturn.Click, tsbSaveAndReturn.Click
        If SaveData() Then
            Try
                'when eyt was open we refresh
                'eyt is only visible when reached from end of ytr button
                'so if visible, we invoke search for eyt 
                If EntryPoint._mainForm.ucEndOfYearTransactions.Visible Then
                    Me.Hide()
                    EntryPoint._mainForm.InvokeEMSearch(True)
                End If
                Me.Close()

            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Only records with a liability or roll amount above zero are checked. Records where both are
    ''' zero are neither saved nor reported as failed.
    ''' </summary>
    Private Function ValidateData() As Tuple(Of Boolean, List(Of EndOfYearMassTransactionsManager.POAccountRecordForUpdate), List(Of EndOfYearMassTransactionsManager.POAccountRecord))
        Dim updatedRecords As New List(Of EndOfYearMassTransactionsManager.POAccountRecordForUpdate)
        Dim failedValidationRecords As New List(Of EndOfYearMassTransactionsManager.POAccountRecord)
        Dim validationPassed As Boolean = True
        Dim j As Integer = 0

        'a record whose liability and roll amounts together do not exceed the account balance
        'is converted and added to the updatedRecords list, otherwise 
        'it is added to the failedValidationRecords list

        _model.OriginalRecords.
            Where(Function(r) r.LiabilityAmountAsDecimal > 0D OrElse r.RollAmountAsDecimal > 0).
            ToList().ForEach(
                Sub(r)
                    ' The limit is inclusive: liability 60 + roll 40 against a balance of 100
                    ' passes, while 60.01 + 40 fails.
                    If r.LiabilityAmountAsDecimal + r.RollAmountAsDecimal <= r.AccountBalanceAsDecimal Then
                        ' Only passing records are numbered, so the update records get 1..n with
                        ' no gaps where failing records were skipped.
                        j += 1
                        updatedRecords.Add(r.ToPOAccountRecordForUpdate(j))
                    Else
                        validationPassed = False
                        failedValidationRecords.Add(r)
                    End If
                End Sub)

        Return Tuple.Create(validationPassed, updatedRecords, failedValidationRecords)
    End Function

    Private Sub MarkInvalidRows(badRecords As List(Of EndOfYearMassTransactionsManager.POAccountRecord))
        'remove any pre-existing highlighting
        On Error Resume Next
        tsmClearSearchResults_Click(Me, EventArgs.Empty)

        qgRecords.
            Rows.
            Cast(Of DataGridViewRow).
            ToList().
            ForEach(Sub(r)
                        Dim recordForRow = DirectCast(r.DataBoundItem, EndOfYearMassTransactionsManager.POAccountRecord)
                        ' Every bound row is reassigned, so rows that passed this time lose an
                        ' earlier failed flag.
                        recordForRow.FailedValidation = badRecords.Contains(recordForRow)
                    End Sub)

        ' Forces a repaint so RowPrePaint applies the new failed colors.
        qgRecords.Invalidate()
    End Sub

    Private Function SaveData() As Boolean
        ' An empty filtered list counts as success, so save-and-return goes ahead with nothing
        ' sent.
        If Not _model.FilteredRecords.Any() Then
            Return True
        End If

        ' Commits the cell being edited so validation reads the value just typed.
        Me.qgRecords.EndEdit()
        Dim validateResults = ValidateData()
        Dim allPassedValidation As Boolean = validateResults.Item1
        Dim tmpFailedValidate As List(Of EndOfYearMassTransactionsManager.POAccountRecord) = validateResults.Item3

        ' Runs before the pass check, so a clean validation also clears highlighting left from an
        ' earlier attempt.
        MarkInvalidRows(tmpFailedValidate)

        If Not allPassedValidation Then
            DisplayStatus("Liquidation amount exceeds the account balance for " _
                           & tmpFailedValidate.Count.ToString() _
                           & " record(s) highlighted below.")
            ' Any single failure stops the whole batch; nothing is saved and the form stays open.
            Return allPassedValidation
        End If


        Dim tmpRecordsToUpdate As List(Of EndOfYearMassTransactionsManager.POAccountRecordForUpdate) = validateResults.Item2

        'this call is what is saving the records to the database.
        Dim updateResults As EndOfYearMassTransactionsManager.PORecordsBatchUpdateResult = EndOfYearMassTransactionsManager.UpdateYearEndMassTransactions(New EndOfYearMassTransactionsManager.EndOfYearMassTransactionsUpdateParms With
            {
                .Dist = _model.Dist.GlDiNo,
                .FY = currFY.ToString,
                .PORecordsToUpdate = tmpRecordsToUpdate
            })
        Me.DisplayUpdateStatus(updateResults)

        ' A partial save failure also returns False, keeping the form open.
        Return updateResults.DidAllSucceed
    End Function

    Private Sub DisplayUpdateStatus(status As EndOfYearMassTransactionsManager.PORecordsBatchUpdateResult)
        If status.DidAllSucceed Then
            Me.DisplayStatus("Changes saved successfully")
        Else
            Me.DisplayStatus("Errors occurred while saving data.")
        End If

        ' The results window is shown for both success and failure.
        frmEndOfYearMassTransactionsUpdateResults.DisplaySaveResult(status)
    End Sub

    ''' <summary>
    ''' Color alternating rows for easier data visual processing
    ''' </summary>
    Private Sub qgRecords_RowPrePaint(sender As Object, e As DataGridViewRowPrePaintEventArgs) Handles qgRecords.RowPrePaint
        'CODE FOR COLORING ALTERNATE ROWS
        On Error Resume Next
        ' Negative indexes have no bound record to read.
        If e.RowIndex < 0 Then
            Return
        End If

        'set the background color to alternate for each row of data for easier visual line matching when required to scroll horz
        Dim r As DataGridViewRow = Me.qgRecords.Rows.Item(e.RowIndex)
        Dim theRecord As EndOfYearMassTransactionsManager.POAccountRecord = DirectCast(r.DataBoundItem, EndOfYearMassTransactionsManager.POAccountRecord)

        ' A failed row stays coral regardless of its alternating position.
        If theRecord.FailedValidation Then
            r.DefaultCellStyle.BackColor = Color.Coral
        Else
            If e.RowIndex Mod 2 = 0 Then
                r.DefaultCellStyle.BackColor = Color.White
            Else
                r.DefaultCellStyle.BackColor = Color.LemonChiffon
            End If
        End If

    End Sub

End Class
