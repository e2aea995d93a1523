' Stand-in for outside code that can't be had: the data objects of the accounts-payable web API.

Namespace TELTANORNetRestClients.DTO.Finance.AccountsPayable

    ''' <summary>Asks whether a transaction (TransType PO or PV, number RefNo) is flagged for audit; ValidateOnly leaves the audit list alone.</summary>
    Public Class APAuditRequestDto
        Public Property DiNo As Integer
        Public Property YrNo As Integer
        Public Property TransType As String = ""
        Public Property RefNo As Integer
        Public Property SeqNo As Integer
        Public Property OverrideAmt As Decimal
        Public Property ValidateOnly As Boolean
    End Class

    Public Class APAuditDto
        Public Property Qualified As Boolean
    End Class

    ''' <summary>Asks for the audit state of transaction number Reference.</summary>
    Public Class APAuditDetailsRequestDto
        Public Property DiNo As Integer
        Public Property YrNo As Integer
        Public Property Reference As String = ""
    End Class

    ''' <summary>AuditStatus: N = flagged, not yet audited; A = audited; "" = not flagged.</summary>
    Public Class APAuditDetailsDto
        Public Property AuditStatus As String = ""
    End Class

    ''' <summary>One PO payment to import (PaymentType P partial or F final; flags Y/N).</summary>
    Public Class POPaymentImportDataDto
        Public Property PoNo As Integer
        Public Property AcctLine As Decimal
        Public Property PaymentType As String = ""
        Public Property InvoiceDate As Date?
        Public Property InvDescription As String = ""
        Public Property PaymentDueDate As Date?
        Public Property PaymentAmt As Decimal
        Public Property LiquidateAmt As Decimal
        Public Property UseTaxFlag As String = ""
        Public Property Flag1099 As String = ""
        Public Property DiscountFlag As String = ""
        Public Property DiscountPct As Decimal?
        Public Property AddressNo As Integer
        Public Property SeparateCheckFlag As String = ""
    End Class

    ''' <summary>A message about one imported payment.</summary>
    Public Class POPaymentImportMsgDto
        Public Property PoPaymentImportMsg As String = ""
    End Class

    ''' <summary>An imported payment with the outcome of its check and of its posting.</summary>
    Public Class POPaymentImportEntryResultDto
        Inherits POPaymentImportDataDto
        Public Property Validated As Boolean
        Public Property ValidatedMsgs As New List(Of POPaymentImportMsgDto)
        Public Property Posted As Boolean
        Public Property PostedMsgs As New List(Of POPaymentImportMsgDto)
    End Class

    ''' <summary>Payments to check (ValidateOnly) or to post into batch BatchNo (0 = no batching).</summary>
    Public Class POPaymentImportRequestDto
        Public Property DiNo As Integer
        Public Property YrNo As Integer
        Public Property BatchNo As Integer
        Public Property Description As String = ""
        Public Property ValidateOnly As Boolean
        Public Property PoPaymentImportEntries As New List(Of POPaymentImportDataDto)
    End Class

    ''' <summary>
    ''' A file of payments to check: comma-separated lines of PO number, account line, payment type, invoice date,
    ''' invoice description, payment due date, payment amount, liquidation amount, use-tax flag, 1099 flag, discount flag,
    ''' discount percent, address number, separate-check flag.
    ''' </summary>
    Public Class POPaymentImportFileRequestDto
        Public Property DiNo As Integer
        Public Property YrNo As Integer
        Public Property BatchNo As Integer
        Public Property Description As String = ""
        Public Property RemoveHeaderRow As Boolean
        Public Property FileName As String = ""
        Public Property UploadedFile As Byte()
    End Class

    Public Class POPaymentImportResultDto
        Public Property TotalRecordsProcessed As Integer
        Public Property TotalErrors As Integer
        Public Property PoPaymentImportEntry As New List(Of POPaymentImportEntryResultDto)
    End Class

End Namespace
