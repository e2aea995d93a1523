Imports CybeLia
Imports CybeLia.GlobalServerCalls

''' <summary>
''' The program's own GlobalServerCalls functions, sent through the socket proxy the start set up, answered
''' by the stand-in server from the tests' data.
''' </summary>
Public Class ServerCallTests

    <Fact>
    Public Sub GetVendorRecord_FindsAVendorAndNotAnUnknownOne()
        ' Every server call here goes through AppHarness.Run and uses the socket proxy that
        ' EntryPoint holds once the start has run. Vendor 000101 is expected to be on file, with
        ' its name stored padded, so it is trimmed before the comparison.
        Dim found As VendorRecord = AppHarness.Run(Function() GetVendorRecord(EntryPoint._MySocketProxy, New GetVendorRecordParms("05", "000101")))
        Assert.True(found.HasValue)
        Assert.Equal("ACME OFFICE SUPPLY", Trim(found.Value.Name))
        Dim missing As VendorRecord = AppHarness.Run(Function() GetVendorRecord(EntryPoint._MySocketProxy, New GetVendorRecordParms("05", "999999")))
        ' An unknown vendor may come back as Nothing or as a record with no value, so either one
        ' counts as not found.
        Assert.True(missing Is Nothing OrElse Not missing.HasValue)
    End Sub

    <Fact>
    Public Sub GetOpenBatches_ReturnsOnlyOpenBatches()
        Dim batches As BatchMetaData() = AppHarness.Run(Function() GetOpenBatches(EntryPoint._MySocketProxy, New GetOpenBatchesParms("05", "26")))
        Dim numbers = batches.Select(Function(b) b.BatchNumber).ToList()
        ' Only these two numbers are checked: 0001 must be in the answer and 0002 must not, and
        ' any other batches returned don't affect the result.
        Assert.Contains("0001", numbers)
        Assert.DoesNotContain("0002", numbers)
    End Sub

    <Fact>
    Public Sub PerformBudgetCheck_PassesWithinTheBalanceAndWarnsWhenOverdrawn()
        ' A payment of 10.00 on account 0100004300001 is expected to pass with the status code OK.
        Dim ok As BudgetCheckResultInfo = AppHarness.Run(Function() PerformBudgetCheck(EntryPoint._MySocketProxy, New BudgetCheckRequestBuffer("26", "05", "0100004300001", "10.00", "", "PVPYMT")))
        Assert.Equal("OK", ok.StatusCode)
        ' On the same account, 900000.00 must not pass; the result must be a warning or a hard
        ' error, and the test accepts either one.
        Dim over As BudgetCheckResultInfo = AppHarness.Run(Function() PerformBudgetCheck(EntryPoint._MySocketProxy, New BudgetCheckRequestBuffer("26", "05", "0100004300001", "900000.00", "", "PVPYMT")))
        Assert.NotEqual("OK", over.StatusCode)
        Assert.True(over.IsWarning OrElse over.IsHardError)
    End Sub

    <Fact>
    Public Sub CheckDuplicateInvoice_FlagsAnInvoiceAlreadyUsedForTheVendor()
        ' This description is expected to be on file already for vendor 000101, so it is flagged;
        ' a text never used for that vendor is not.
        Dim dup As CheckDuplicateInvoiceResult = AppHarness.Run(Function() CheckDuplicateInvoice(EntryPoint._MySocketProxy, New CheckDuplicateInvoiceRequestParms("05", "000101", "INV 5521 PAPER AND TONER")))
        Assert.True(dup.IsDuplicateInvoice)
        Dim fresh As CheckDuplicateInvoiceResult = AppHarness.Run(Function() CheckDuplicateInvoice(EntryPoint._MySocketProxy, New CheckDuplicateInvoiceRequestParms("05", "000101", "NEVER USED 12345")))
        Assert.False(fresh.IsDuplicateInvoice)
    End Sub

    <Fact>
    Public Sub GetVendorHoldMessageInfo_AnswersForTheYearAsked()
        ' Year "26" must return an object, and year "25" must return Nothing rather than an empty
        ' object.
        Dim thisYear As VendorHoldMessageInfo = AppHarness.Run(Function() GetVendorHoldMessageInfo(EntryPoint._MySocketProxy, New VendorHoldMessageInfoRequestBuffer("05", "26")))
        Assert.NotNull(thisYear)
        ' The tests' data has hold messages for 2026 only.
        Dim lastYear As VendorHoldMessageInfo = AppHarness.Run(Function() GetVendorHoldMessageInfo(EntryPoint._MySocketProxy, New VendorHoldMessageInfoRequestBuffer("05", "25")))
        Assert.Null(lastYear)
    End Sub

End Class
