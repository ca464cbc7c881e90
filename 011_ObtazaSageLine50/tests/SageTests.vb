Imports Obtaza.SageLink
Imports Obtaza.SageLink.Collections
Imports Obtaza.SageLink.ObjectStore
Imports Xunit

Public Class SageTests

    Private Shared Function Batch(ParamArray records() As DataRecord) As DataRecordCollection
        Dim c As New DataRecordCollection
        c.AddRange(records)
        Return c
    End Function

    ' Log in to a company; a wrong password keeps the last good login.
    <Fact>
    Public Sub LoginConnectsAndWrongPasswordIsRefused()
        Dim c As New Company
        Dim app As SageApplication = MySage.SageApplication
        Assert.Equal("MANAGER", app.SageUserName)
        Assert.Equal(c.CompanyPath, app.CompanyPath)
        Assert.NotNull(app.RunningInstance)
        Assert.Throws(Of UnauthorizedAccessException)(Function() app.Connect("manager", "wrong", c.CompanyPath))
        Assert.Null(app.RunningInstance)
        Assert.Throws(Of Exceptions.InvalidLoginException)(Function() app.TestConnection("manager", "wrong", c.CompanyPath))
        app.Connect()
        Assert.NotNull(app.RunningInstance)
    End Sub

    <Fact>
    Public Sub UnsupportedFeaturesAndReconnectWithoutLoginThrow()
        Dim app As New SageApplication
        Assert.Throws(Of Exception)(Sub() app.Connect())
        Assert.Equal("CHANGE COMPANY", Assert.Throws(Of Exceptions.FeatureNotSupportedException)(Function() app.ChangeCompany("x")).Message)
        Assert.Throws(Of Exceptions.FeatureNotSupportedException)(Sub() app.Rollback())
        Assert.Throws(Of Exception)(Function() app.Line50)
    End Sub

    ' Each lookup the services use.
    <Fact>
    Public Sub LookupsReadTheCompanyRecords()
        Dim c As New Company
        Assert.Equal("Current", MySage.GetBank("1200").Fields.Item("NAME").Value)
        Dim alpha = MySage.GetCustomerAccount("a001")
        Assert.Equal("Alpha Stores", alpha.Fields.Item("NAME").Value)
        Assert.Equal("Paper Co", MySage.GetSupplierAccount("s001").Fields.Item("NAME").Value)
        Assert.Equal("Widget", MySage.GetStockProduct("widget").Fields.Item("DESCRIPTION").Value)
        Assert.Equal("Sales", MySage.GetNominalCode("4000").Fields.Item("NAME").Value)
        Assert.Equal("North", MySage.GetDepartment("1").Fields.Item("NAME").Value)
        Assert.Equal({20D, 20D}, {MySage.GetTaxRate("T1"), MySage.GetTaxRate("T01")})
        Assert.Equal(8.5D, MySage.GetCustomerSpecialPrice(alpha, "WIDGET"))
        Assert.Equal(0D, MySage.GetCustomerSpecialPrice(MySage.GetCustomerAccount("B002"), "WIDGET"))
        Assert.Equal("EUR", MySage.GetCurrencyISOCode(1))
        Assert.Equal("Office", MySage.GetDeliveryAddress("a001", 2).Fields.Item("DESCRIPTION").Value)
        Assert.Equal("1100", MySage.GetNominalControlAccount(CType(13, SageDataObject220.ControlAccounts)))
        Assert.Equal({"T0", "T1", "T9"}, MySage.GetTaxCodes().Select(Function(t) t.Code))
        Assert.Equal(4, MySage.GetNominalCodes().Count)
        Assert.Equal("North", MySage.GetDepartmentCodes()(1).Name)
    End Sub

    <Fact>
    Public Sub LookupsRefuseUnknownKeysAndTaxCodes()
        Dim c As New Company
        Assert.Equal("Customer Account Reference 'Z9' Not found!", Assert.Throws(Of Exception)(Function() MySage.GetCustomerAccount("Z9")).Message)
        Assert.Equal("Invalid Tax Code", Assert.Throws(Of Exception)(Function() MySage.GetTaxRate("TX")).Message)
        Assert.Equal("Invalid Tax Code", Assert.Throws(Of Exception)(Function() MySage.GetTaxRate("T100")).Message)
        Assert.Throws(Of Exception)(Function() MySage.GetCurrencyISOCode(5))
        Assert.Throws(Of Exception)(Function() MySage.GetDeliveryAddress("B002", 2))
    End Sub

    ' Bank transfer, bank payment, journal.
    <Fact>
    Public Sub BankTransferPaymentAndJournalArePosted()
        Dim c As New Company
        Dim transfer As New Cashbook.BankTransferRecord With {.PaymentBankReference = "1200", .ReceiptBankReference = "1210", .TransferValue = 50D, .TransferDate = #1/31/2026#}
        Assert.True(New Data.CashBook.BankTransferService(Nothing).ProcessBankTransfers(Batch(transfer)))
        Dim payment As New NominalLedger.TransactionRecord With {.BankReference = "1200", .TransactionType = TransactionTypeEnum.BankPayment, .TransactionDate = #2/1/2026#}
        payment.NominalAnalysis.Add(New NominalLedger.NominalPaymentReceiptAnalysisRecord With {.NominalAccount = "7500", .GrossValue = 12D})
        payment.NominalAnalysis.Add(New NominalLedger.NominalPaymentReceiptAnalysisRecord With {.NominalAccount = "7500", .CostCentre = "1", .GrossValue = 3D})
        Assert.True(New Data.NominalLedger.TransactionService(Nothing).ImportTransactions(Batch(payment)))
        Assert.Equal(3L, payment.ReturnedURN)
        Dim journal As New Data.NominalLedger.NominalJournalService
        Dim lines = Batch(New NominalLedger.NominalJournalBatchRecord With {.NominalAccount = "4000", .CostCentre = "0", .GoodsValue = -30D},
                          New NominalLedger.NominalJournalBatchRecord With {.NominalAccount = "1100", .CostCentre = "1", .GoodsValue = 30D})
        Assert.True(journal.PostNominalJournalBatch(New NominalLedger.NominalJournalBatchDetails With {.BatchDate = #2/2/2026#, .BatchReference = "J1"}, lines))
        Assert.Equal({"16|1200", "15|1210", "12|1200", "16|", "15|"}, c.Rows("TransactionPost").Select(Function(r) r("TYPE") & "|" & r("BANK_CODE")))
        Assert.Equal({"1200", "1210", "7500", "7500", "4000", "1100"}, c.Rows("SplitData").Select(Function(r) r("NOMINAL_CODE")))
        Assert.Equal("2026-02-02", c.Rows("SplitData")(5)("DATE"))
    End Sub

    <Fact>
    Public Sub InvalidRecordsCollectErrorsAndNothingIsPosted()
        Dim c As New Company
        Dim bad As New Cashbook.BankTransferRecord With {.PaymentBankReference = "1200", .ReceiptBankReference = "9999", .TransferValue = 5D}
        Dim good As New Cashbook.BankTransferRecord With {.PaymentBankReference = "1200", .ReceiptBankReference = "1210", .TransferValue = 5D}
        Dim negative As New Cashbook.BankTransferRecord With {.PaymentBankReference = "1200", .ReceiptBankReference = "1210", .TransferValue = -5D}
        Assert.False(New Data.CashBook.BankTransferService(Nothing).ProcessBankTransfers(Batch(bad, good, negative)))
        Assert.Contains("Bank Account Reference '9999' Not found!", bad.Exceptions.Single().Message)
        Assert.Contains("must be grater than zero", negative.Exceptions.Single().Message)
        Assert.Empty(good.Exceptions)
        Dim unbalanced = Batch(New NominalLedger.NominalJournalBatchRecord With {.NominalAccount = "4000", .CostCentre = "0", .GoodsValue = 10D})
        Assert.Contains("do not balance", Assert.Throws(Of Exception)(Function() New Data.NominalLedger.NominalJournalService().PostNominalJournalBatch(unbalanced)).Message)
        Dim unknownType As New NominalLedger.TransactionRecord With {.BankReference = "1200", .TransactionType = TransactionTypeEnum.Invoice}
        Assert.False(New Data.NominalLedger.TransactionService(Nothing).ImportTransactions(Batch(unknownType)))
        Assert.Empty(c.Rows("TransactionPost"))
    End Sub

    ' Purchase invoice and payment, allocated against each other.
    <Fact>
    Public Sub PurchaseInvoicePaymentAndAllocation()
        Dim c As New Company
        Dim invoice As New PurchaseLedger.TransactionRecord With {.SupplierAccountNumber = "S001", .TransactionType = TransactionTypeEnum.InvoiceOrchargeImportedtoLedger, .TransactionDate = #3/1/2026#, .TransactionReference = "INV7"}
        invoice.NominalAnalysis.Add(New NominalAnalysisRecord With {.NominalAccount = "5000", .TaxCode = "T1", .GoodsValue = -100D})
        Dim payment As New PurchaseLedger.TransactionRecord With {.SupplierAccountNumber = "S001", .TransactionType = TransactionTypeEnum.PaymentOrBalancePaymentToLedger, .TransactionDate = #3/2/2026#, .BankReference = "1200", .GoodsValue = 120D}
        Assert.True(New Data.PurchaseLedger.TransactionService(Nothing).ImportTransactions(Batch(invoice, payment)))
        Dim split = c.Rows("SplitData")(0)
        Assert.Equal({"100", "20", "1"}, {split("NET_AMOUNT"), split("TAX_AMOUNT"), split("TAX_CODE")})
        Dim overdone As New PurchaseLedger.AllocationRecord With {.DebitURN = payment.ReturnedURN, .CreditURN = invoice.ReturnedURN, .AllocationAmount = 200D}
        Dim allocation As New PurchaseLedger.AllocationRecord With {.DebitURN = payment.ReturnedURN, .CreditURN = invoice.ReturnedURN, .AllocationAmount = 120D, .AllocationDate = #3/3/2026#}
        Assert.False(New Data.PurchaseLedger.AllocationService(Nothing).Allocate(Batch(overdone, allocation)))
        Assert.Contains("AllocatePayment", overdone.Exceptions.Single().Message)
        Assert.Equal("2|1|120|2026-03-03", String.Join("|", c.Rows("Allocation").Single().Values))
    End Sub

    <Fact>
    Public Sub PurchaseCreditWithoutAnalysisIsPostedFromItsOwnFields()
        Dim c As New Company
        Dim credit As New PurchaseLedger.TransactionRecord With {.SupplierAccountNumber = "S001", .TransactionType = TransactionTypeEnum.CreditOrCredit_Imported_to_Ledger, .NominalCode = "5000", .TaxCode = "T1", .GoodsValue = 10D}
        Assert.True(New Data.PurchaseLedger.TransactionService(Nothing).ImportTransactions(Batch(credit)))
        Assert.Equal(1L, credit.ReturnedURN)
        Assert.Equal("7|5000|10|2|1", String.Join("|", c.Rows("SplitData").Select(Function(r) r("TYPE") & "|" & r("NOMINAL_CODE") & "|" & r("NET_AMOUNT") & "|" & r("TAX_AMOUNT") & "|" & r("TAX_CODE"))))
    End Sub

    ' Sales invoice, opening balance (defaults written back) and receipt.
    <Fact>
    Public Sub SalesInvoiceOpeningBalanceAndReceipt()
        Dim c As New Company
        Dim invoice As New SalesLedger.TransactionRecord With {.CustomerAccountNumber = "A001", .TransactionType = TransactionTypeEnum.Invoice, .NominalCode = "4000", .TaxCode = "T1", .GoodsValue = 50D, .TransactionDate = #4/1/2026#}
        Dim opening As New SalesLedger.TransactionRecord With {.CustomerAccountNumber = "B002", .TransactionType = TransactionTypeEnum.OpeningBalanceInvoice, .GoodsValue = 70D}
        Dim receipt As New SalesLedger.TransactionRecord With {.CustomerAccountNumber = "A001", .TransactionType = TransactionTypeEnum.ReceiptPayment, .BankReference = "1200", .GoodsValue = 60D, .RecordNumber = 3}
        Assert.True(New Data.SalesLedger.TransactionService(Nothing).ImportTransactions(Batch(invoice, opening, receipt)))
        Assert.Equal({1L, 2L, 3L}, {invoice.ReturnedURN, opening.ReturnedURN, receipt.ReturnedURN})
        Assert.Equal({"Opening Balance", "T9", "1100"}, {opening.SecondReference, opening.TaxCode, opening.NominalCode})
        Assert.Equal({"1|10|T1", "1|0|T9", "4|0|9"}, c.Rows("SplitData").Select(Function(r) r("TYPE") & "|" & r("TAX_AMOUNT") & "|" & r("TAX_CODE")))
    End Sub

    <Fact>
    Public Sub OpeningBalanceNeedsAnAmountAndNoAnalysis()
        Dim c As New Company
        Dim zero As New SalesLedger.TransactionRecord With {.CustomerAccountNumber = "A001", .TransactionType = TransactionTypeEnum.OpeningBalanceCredit}
        Dim withLines As New SalesLedger.TransactionRecord With {.CustomerAccountNumber = "A001", .TransactionType = TransactionTypeEnum.OpeningBalanceCredit, .GoodsValue = 5D}
        withLines.NominalAnalysis.Add(New NominalAnalysisRecord)
        Dim withTaxCode As New SalesLedger.TransactionRecord With {.CustomerAccountNumber = "A001", .TransactionType = TransactionTypeEnum.OpeningBalanceCredit, .GoodsValue = 5D, .TaxCode = "T1"}
        Assert.False(New Data.SalesLedger.TransactionService(Nothing).ImportTransactions(Batch(zero, withLines, withTaxCode)))
        Assert.EndsWith("Amount cannot be zero", zero.Exceptions.Single().Message)
        Assert.EndsWith("cannot have Nominal Analysis Items", withLines.Exceptions.Single().Message)
        Assert.Empty(withTaxCode.Exceptions)
    End Sub

    ' A sales order becomes an invoice with stock, free-text and comment lines.
    <Fact>
    Public Sub OrderIsPostedAsInvoice()
        Dim c As New Company
        Dim order As New SalesOrderProcesing.OrderReturnHeaderRecordBase With {.CustomerAccountNumber = "A001", .OrderDate = #5/1/2026#}
        order.LineItems.Add(New SalesOrderProcesing.OrderLineItemRecord With {.ItemType = SalesOrderProcesing.OrderLineTypeEnum.StandardItem, .ItemCode = "WIDGET", .LineQuantity = 3D, .UnitSellingPrice = 9.99D})
        order.LineItems.Add(New SalesOrderProcesing.OrderLineItemRecord With {.ItemType = SalesOrderProcesing.OrderLineTypeEnum.FreeTextItem, .ItemCode = "S2", .TaxCode = "T0", .NominalCode = "4000", .LineQuantity = 1D, .UnitSellingPrice = 5D})
        order.LineItems.Add(New SalesOrderProcesing.OrderLineItemRecord With {.ItemType = SalesOrderProcesing.OrderLineTypeEnum.CommentLine, .ItemCode = "M", .ItemDescription = "Thanks"})
        Dim orders As New SalesOrderProcesing.OrderCollection From {order}
        Assert.True(New Data.SalesOrderProcessing.SOPOrderService(Nothing).ProcessInvoices(orders))
        Assert.Equal({"1", "34.97", "5.99"}, {order.ReturnedInvoiceNumber, order.TotalNetValue.ToString(Globalization.CultureInfo.InvariantCulture), order.TotalTaxValue.ToString(Globalization.CultureInfo.InvariantCulture)})
        Assert.Equal("Alpha Stores|261|34.97|5.99", c.Rows("InvoiceRecord").Select(Function(r) r("NAME") & "|" & r("TYPE") & "|" & r("ITEMS_NET") & "|" & r("ITEMS_TAX")).Single())
        Assert.Equal({"WIDGET", "S2", "M"}, c.Rows("InvoiceItem").Select(Function(r) r("STOCK_CODE")))
    End Sub

    <Fact>
    Public Sub OrderLineRulesAreCheckedPerOrder()
        Dim c As New Company
        Dim orders As New SalesOrderProcesing.OrderCollection
        For Each line In {New SalesOrderProcesing.OrderLineItemRecord With {.ItemType = SalesOrderProcesing.OrderLineTypeEnum.FreeTextItem, .ItemCode = "S9", .LineQuantity = 1D, .UnitSellingPrice = 1D},
                          New SalesOrderProcesing.OrderLineItemRecord With {.ItemType = SalesOrderProcesing.OrderLineTypeEnum.CommentLine, .ItemCode = "M"},
                          New SalesOrderProcesing.OrderLineItemRecord With {.ItemType = SalesOrderProcesing.OrderLineTypeEnum.ChargeLine},
                          New SalesOrderProcesing.OrderLineItemRecord With {.ItemType = SalesOrderProcesing.OrderLineTypeEnum.StandardItem, .ItemCode = "WIDGET", .Department = "1000", .LineQuantity = 1D, .UnitSellingPrice = 1D}}
            Dim order As New SalesOrderProcesing.OrderReturnHeaderRecordBase With {.CustomerAccountNumber = "A001"}
            order.LineItems.Add(line)
            orders.Add(order)
        Next
        Assert.False(New Data.SalesOrderProcessing.SOPOrderService(Nothing).ProcessInvoices(orders))
        Dim expected() As String = {"S1, S2 or S3", "Description Cannot be empty", "'Charge' is not supported", "between 0 and 999"}
        For i As Integer = 0 To 3
            Assert.Contains(expected(i), orders(i).Exceptions.Single().Message)
        Next
        Assert.Empty(c.Rows("InvoiceRecord"))
    End Sub

    ' Supplier, customer and nominal account imports; duplicates are errors or, when ignored, warnings.
    <Fact>
    Public Sub AccountsAreImportedAndDuplicatesReported()
        Dim c As New Company
        Dim newSupplier As New PurchaseLedger.SupplierAccountRecord With {.SupplierAccountNumber = "S002", .SupplierAccountName = "Ink Ltd", .CreditLimit = 500D}
        Dim dupSupplier As New PurchaseLedger.SupplierAccountRecord With {.SupplierAccountNumber = "S001"}
        Call New Data.PurchaseLedger.SupplierAccountService(Nothing).ImportAccounts(Batch(newSupplier, dupSupplier))
        Assert.Equal("S002|Ink Ltd|500|30 Days", c.Rows("PurchaseRecord").Select(Function(r) r("ACCOUNT_REF") & "|" & r("NAME") & "|" & r("CREDIT_LIMIT") & "|" & r("TERMS")).Last())
        Assert.IsType(Of Exceptions.AccountAlreadyExistException)(dupSupplier.Exceptions.Single())
        Dim editor As New Data.PurchaseLedger.SupplierAccountService(Nothing) With {.EditAccountIfExists = True}
        editor.ImportAccounts(Batch(New PurchaseLedger.SupplierAccountRecord With {.SupplierAccountNumber = "S001", .SupplierAccountName = "Paper Company"}))
        Assert.Equal("Paper Company", c.Rows("PurchaseRecord")(0)("NAME"))
        Dim customer As New SalesLedger.CustomerAccountRecord With {.CustomerAccountNumber = "C003", .CustomerAccountName = "Gamma"}
        Dim dupCustomer As New SalesLedger.CustomerAccountRecord With {.CustomerAccountNumber = "A001"}
        Dim customers As New Data.SalesLedger.CustomerAccountService(Nothing) With {.IgnoreDuplicateAccount = True}
        customers.ImportAccounts(Batch(customer, dupCustomer))
        Assert.Equal("Gamma", MySage.GetCustomerAccount("C003").Fields.Item("NAME").Value)
        Assert.Single(dupCustomer.Warnings)
        Assert.Empty(dupCustomer.Exceptions)
        Dim nominal As New NominalLedger.NominalCodeRecord With {.Reference = "7600", .Name = "Postage"}
        Assert.False(New Data.NominalLedger.NominalAccountService(Nothing).ImportAccounts(Batch(nominal, New NominalLedger.NominalCodeRecord With {.Reference = "4000"})))
        Assert.Equal("Postage", MySage.GetNominalCode("7600").Fields.Item("NAME").Value)
    End Sub
End Class
