' Supplies per-column default widths for the form's three payment grids, picked first by grid name
' and then by column name, and maps the transaction type code to a display label. Form-level key
' presses and focus changes on each grid are handed to shared handlers, so every grid is treated
' alike on Enter and Leave. Status messages raised by the batch info label are passed on to the
' form's own DisplayStatus, and SetLefts places the batch header controls in a row after the batch
' number combo box.
Imports TELTANORSystem
Imports TELTANORSystem.API

Partial Public Class frmAPTMNT
    Inherits System.Windows.Forms.Form

#Region "Declarations"

    ' '' Const
    Const asteriskKeyCode As Integer = 42

#End Region

#Region "Variable Length Columns"

    ''' <summary>
    ''' Matches the grid by comparing qg.Name with each known grid's Name, then matches the column
    ''' by name. An unlisted column in a known grid gets 100. A grid matching none of the three
    ''' reaches the end with no Return, so the result is the Integer default 0. For example, qgPV
    ''' with colAcctNumber returns 301.
    ''' </summary>
    Private Function DefaultColumnWidth(ByVal qg As TELTANORSystem.GUI.Controls.TELTANORGridNET, ByVal colname As String) As Integer
        Select Case qg.Name
            Case qgPV.Name
                Select Case colname
                    Case "colOriginalAmount" : Return 200
                    Case "colOverrideFlag" : Return 100
                    Case "colPOAcctLine" : Return 100
                    Case "colStatus" : Return 100
                    Case "colAcctLookup" : Return 23
                    Case "colAcctNumber" : Return 301
                    Case "colPayment" : Return 78
                    Case "colDescription" : Return 134
                    Case "colUseTax" : Return 83
                    Case "col1099" : Return 66
                    Case "colDiscount" : Return 103
                    Case "colNetPayment" : Return 83
                    Case "colBdgBal" : Return 134
                    Case "colOverdrawnAmt" : Return 100
                    Case "colRemainBal" : Return 100
                    Case "colFundStatus" : Return 50
                    Case Else : Return 100
                End Select
            Case qgCLPaymentDetail.Name
                Select Case colname
                    Case "colCLStatus" : Return 40
                    Case "colCLDate" : Return 71
                    Case "colCLInvoiceDesc" : Return 100
                    Case "colCLLiq" : Return 88
                    Case "colCLPayment" : Return 88
                    Case "colCLBalance" : Return 100
                    Case "colCLPaid" : Return 72
                    Case "colCLWar" : Return 62
                    Case "colCLBatch" : Return asteriskKeyCode
                    Case "colCLHold" : Return 35
                    Case "colCLVendorAddressNo" : Return 45
                    Case "colCLUT" : Return 29
                    Case "colCLUTAmount" : Return 88
                    Case "colCLUTRate" : Return 50
                    Case "colCLUTPctChar" : Return 30
                    Case "colCL1099" : Return 36
                    Case "colCLDiscountFlag" : Return 30
                    Case "colCLDiscountPct" : Return 55
                    Case "colCLDiscountAmt" : Return 88
                    Case "colCLNetPayment" : Return 88
                    Case "colCLWarrantStatus" : Return 88
                    Case Else : Return 100
                End Select
            Case qgPOPaymentDetail.Name
                Select Case colname
                    Case "colPayStatus" : Return 46
                    Case "colPayDate" : Return 71
                    Case "colPayInvoiceDesc" : Return 200
                    Case "colPayLiquidate" : Return 100
                    Case "colPayPayment" : Return 100
                    Case "colPayBalance" : Return 100
                    Case "colPayUT" : Return 55
                    Case "colPay1099" : Return 35
                    Case "colPayDatePaid" : Return 71
                    Case "colPayWarrant" : Return 59
                    Case "colPayBatch" : Return 45
                    Case "colPayHoldFlag" : Return 62
                    Case "colWarrantStatus" : Return 142
                    Case "colPayRecStat" : Return 68
                    Case Else : Return 100
                End Select
        End Select
    End Function

#End Region

#Region "Events"

    Private Sub qgPOPaymentDetail_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles qgPOPaymentDetail.RowsAdded

    End Sub

#End Region

#Region "Signature and Checks"

    ''' <summary>
    ''' Reads the form's TnxType code. For example, "CL" gives "EP Payment", and any code not listed
    ''' gives an empty string.
    ''' </summary>
    Private Function TnxTypeDesc() As String
        Select Case TnxType
            Case "PO" : Return "PO Payments"
            Case "PV" : Return "Pay Voucher"
            Case "TC" : Return "Travel Claim"
            Case "CM" : Return "Credit Memo"
            Case "RC" : Return "Revolving Cash"
            Case "CL" : Return "EP Payment"
            Case "LB" : Return "Liability"
            Case Else : Return ""
        End Select
    End Function

#End Region

#Region "Grid Events - Should be in control"

    Private Sub form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' The same event args go to HandleFormKeyDown, so any SuppressKeyPress it sets is seen by
        ' the check that follows.
        HandleFormKeyDown(sender, e)
        If e.SuppressKeyPress Then
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Each grid's Enter and Leave events pass sender along, so the shared TELTANORGridEnter and
    ''' TELTANORGridLeave handlers act on whichever grid raised them. The CL and PO payment detail
    ''' grids are wired the same way below.
    ''' </summary>
    Private Sub qgPV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgPV.Enter
        TELTANORGridEnter(sender, e)
    End Sub

    Private Sub qgPV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgPV.Leave
        TELTANORGridLeave(sender, e)
    End Sub

    Private Sub qgCLPaymentDetail_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgCLPaymentDetail.Enter
        TELTANORGridEnter(sender, e)
    End Sub

    Private Sub qgCLPaymentDetail_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgCLPaymentDetail.Leave
        TELTANORGridLeave(sender, e)
    End Sub


    Private Sub qgPOPaymentDetail_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgPOPaymentDetail.Enter
        TELTANORGridEnter(sender, e)
    End Sub

    Private Sub qgPOPaymentDetail_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgPOPaymentDetail.Leave
        TELTANORGridLeave(sender, e)
    End Sub
#End Region

    ''' <summary>
    ''' Relays the status text raised by the batch info label to the form's DisplayStatus, so the
    ''' label's messages go through the form's status display.
    ''' </summary>
    Private Sub UcBatchInfoLabel1_DisplayStatus(msg As String) Handles UcBatchInfoLabel1.DisplayStatus
        DisplayStatus(msg)
    End Sub

    ''' <summary>
    ''' Lays the batch header out left to right from the right edge of the batch number combo box.
    ''' Each control starts where the previous one ends. For example, a combo box at Left 10 and
    ''' Width 120 puts UcBatchInfoLabel1 at 130. If that label is 200 wide, TeltanorLabel21 goes at
    ''' 330. The order of assignments matters because nextLeft carries each width forward.
    ''' </summary>
    Private Sub SetLefts()
        ' An exception while moving a control is caught and ignored. Controls already moved keep
        ' their new Left, and the rest stay where they were.
        Try
            ' ReSharper disable ReturnValueOfPureMethodIsNotUsed
            Dim nextLeft As Integer = (qcbBatchNumber.Left + qcbBatchNumber.Width)
            UcBatchInfoLabel1.Left = nextLeft
            nextLeft += UcBatchInfoLabel1.Width
            TeltanorLabel21.Left = nextLeft
            nextLeft += TeltanorLabel21.Width
            qlWarrantNo.Left = nextLeft
            nextLeft += qlWarrantNo.Width
        Catch ex As Exception

        End Try
        ' ReSharper restore ReturnValueOfPureMethodIsNotUsed
    End Sub

End Class
