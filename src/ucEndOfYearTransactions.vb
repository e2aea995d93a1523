' A user control that gathers criteria for end-of-year mass transactions: a balance range, vendor
' numbers, ten PO number ranges, account masks and a district selection. Load calls ClearSelection
' to reset every input. GetSearchParms first runs ValidateSearchParms, which rewrites the text
' boxes in place, and then copies their values into a search-parms object. A shared Enter handler
' selects box contents, and the balance boxes are reformatted to two decimals on Validating.
Option Explicit On
Option Infer On
Imports TELTANORSystem.GUI.Controls

Public Class ucEndOfYearTransactions

    Public Sub ClearSelection()
        ' A failure in any reset step is skipped, so the later steps and the final focus still
        ' run.
        On Error Resume Next
        txtBalanceFrom.Clear()
        txtBalanceTo.Clear()

        grpVendorNumbers.Controls.OfType(Of TELTANORTextBox).ToList().ForEach(Sub(tb As TELTANORTextBox) tb.Clear())
        grpPORanges.Controls.OfType(Of TELTANORTextBox).ToList().ForEach(Sub(tb As TELTANORTextBox) tb.Clear())

        ' Each account control is reset through SetupAcct, and the second argument is True only
        ' for cboAccount1.
        tpAccountMasks.Controls.OfType(Of TELTANORAccountClass).ToList().ForEach(Sub(ac As TELTANORAccountClass) modGlobal.SetupAcct(ac, ac Is cboAccount1))

        LoadDistrictDropdownPERPAY(cmbDiNo, False, False, "  ", True, False)
        txtBalanceFrom.Focus()
    End Sub

    Public Function GetSearchParms(ByVal FY As String) As EndOfYearMassTransactionsManager.EndOfYearMassTransactionsSearchParms
        Dim results As New EndOfYearMassTransactionsManager.EndOfYearMassTransactionsSearchParms()
        ' ValidateSearchParms returns False when it catches an exception, such as from non-numeric
        ' text. The caller then gets an empty parms object with no fields filled.
        If Not ValidateSearchParms() Then
            Return results
        End If

        With results
            .Dist = GetSelectedTELTANORListItemTag(cmbDiNo).ToString()
            .FY = FY
            .FromBalance = txtBalanceFrom.Text
            .ToBalance = txtBalanceTo.Text
            ' Every vendor box is added, empty ones included, in the order of the group's Controls
            ' collection.
            grpVendorNumbers.Controls.OfType(Of TELTANORTextBox).ToList().ForEach(Sub(tb As TELTANORTextBox) .VendorNumbers.Add(tb.Text))
            Dim rangeFrom As TELTANORTextBox
            Dim rangeTo As TELTANORTextBox
            ' Exactly ten From/To pairs are always added, blank pairs included, so list positions
            ' match the box numbers 1 to 10.
            For i = 1 To 10
                rangeFrom = grpPORanges.Controls("txtPOFrom_" & i.ToString())
                rangeTo = grpPORanges.Controls("txtPOTo_" & i.ToString())
                .PONumberRanges.Add(New Tuple(Of String, String)(rangeFrom.Text, rangeTo.Text))
            Next

            tpAccountMasks.Controls.OfType(Of TELTANORAccountClass).ToList().ForEach(Sub(ac As TELTANORAccountClass) .AccountMasks.Add(ac.ClipText))
        End With

        Return results
    End Function

    Public Sub SelectSearchBox()
        Try
            txtBalanceFrom.Focus()
        Catch ex As Exception

        End Try
    End Sub

    Private Function ValidateSearchParms() As Boolean
        Try
            ' An empty From overwrites both boxes with fixed defaults, whatever To holds.
            If String.IsNullOrEmpty(txtBalanceFrom.Text) Then
                txtBalanceFrom.Text = Format(0, "#0.01")
                txtBalanceTo.Text = Format(0, "#9999999999999.00")
            Else
                If String.IsNullOrEmpty(txtBalanceTo.Text) Then
                    txtBalanceTo.Text = txtBalanceFrom.Text
                Else
                    ' A To below From is raised to match it: From 50 and To 20 become 50.00 and
                    ' 50.00.
                    If CDec(txtBalanceTo.Text) < CDec(txtBalanceFrom.Text) Then
                        txtBalanceTo.Text = txtBalanceFrom.Text
                    End If
                End If
                ' CDec throws on non-numeric text, which sends control to the Catch and makes
                ' validation fail.
                txtBalanceFrom.Text = Format(CDec(txtBalanceFrom.Text), "#0.00")
                txtBalanceTo.Text = Format(CDec(txtBalanceTo.Text), "#0.00")
            End If

            ' Boxes holding only whitespace are emptied so they pass on as blank vendor numbers.
            grpVendorNumbers.Controls.OfType(Of TELTANORTextBox).ToList().ForEach(Sub(tb As TELTANORTextBox)
                                                                                 If String.IsNullOrWhiteSpace(tb.Text) Then
                                                                                     tb.Clear()
                                                                                 End If
                                                                             End Sub)

            Dim poFrom As TELTANORTextBox
            Dim poTo As TELTANORTextBox

            For i = 1 To 10
                poFrom = CType(grpPORanges.Controls("txtPOFrom_" & i.ToString()), TELTANORTextBox)
                poTo = CType(grpPORanges.Controls("txtPOTo_" & i.ToString()), TELTANORTextBox)
                ' A To without a From is discarded: From "" and To "500" are both cleared. From
                ' 300 with To 100 sets To to 300.
                If String.IsNullOrEmpty(poFrom.Text) Then
                    poFrom.Clear()
                    poTo.Clear()
                Else
                    If String.IsNullOrEmpty(poTo.Text) Then
                        poTo.Text = poFrom.Text
                    Else
                        ' The PO values are compared as integers, so non-integer text throws and
                        ' validation fails.
                        If CInt(poTo.Text) < CInt(poFrom.Text) Then
                            poTo.Text = poFrom.Text
                        End If
                    End If
                End If
            Next
            Return True
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' The handler is shared by the balance, PO and vendor boxes. It selects any existing text so
    ''' that typing replaces it.
    ''' </summary>
    Private Sub txtBalanceFrom_Enter(sender As Object, e As EventArgs) Handles txtBalanceTo.Enter, txtBalanceFrom.Enter, txtPOTo_9.Enter, txtPOTo_8.Enter, txtPOTo_7.Enter, txtPOTo_6.Enter,
        txtPOTo_5.Enter, txtPOTo_4.Enter, txtPOTo_3.Enter, txtPOTo_2.Enter, txtPOTo_10.Enter, txtPOTo_1.Enter, txtPOFrom_9.Enter, txtPOFrom_8.Enter, txtPOFrom_7.Enter, txtPOFrom_6.Enter, txtPOFrom_5.Enter, txtPOFrom_4.Enter, txtPOFrom_3.Enter,
        txtPOFrom_2.Enter, txtPOFrom_10.Enter, txtPOFrom_1.Enter, txtVendorNo_9.Enter, txtVendorNo_8.Enter, txtVendorNo_7.Enter, txtVendorNo_6.Enter, txtVendorNo_5.Enter, txtVendorNo_4.Enter, txtVendorNo_3.Enter, txtVendorNo_2.Enter, txtVendorNo_10.Enter, txtVendorNo_1.Enter

        On Error Resume Next
        Dim tb As TELTANORTextBox
        tb = CType(sender, TELTANORTextBox)
        With tb
            If Not String.IsNullOrEmpty(tb.Text) Then
                tb.SelectAll()
            End If
        End With

    End Sub

    ''' <summary>
    ''' Both balance boxes are reformatted when focus leaves them. Because errors are skipped,
    ''' non-numeric text stays as typed.
    ''' </summary>
    Private Sub txtBalanceFrom_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtBalanceFrom.Validating, txtBalanceTo.Validating

        On Error Resume Next
        Dim tb As TELTANORTextBox
        tb = CType(sender, TELTANORTextBox)
        With tb
            If Not String.IsNullOrEmpty(tb.Text) Then
                tb.Text = Format(CDec(tb.Text), "#0.00")
            End If
        End With

    End Sub

    Private Sub ucEndOfYearTransactions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ClearSelection()
    End Sub

    ''' <summary>
    ''' KeyUp handlers are attached while the control has a parent and detached when it is removed,
    ''' so they are not left on a detached control.
    ''' </summary>
    Private Sub ucEndOfYearTransactions_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        Try
            If Me.Parent Is Nothing Then
                RemoveHandlersForTELTANORTextBoxKeyup(Me)
            Else
                AddHandlersForTELTANORTextBoxKeyup(Me)
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
