Imports Obtaza.Diagnostics
Imports Obtaza.SageLink
Imports Obtaza.SageLink.ObjectStore.PurchaseLedger
Imports Obtaza.SageLink.Collections

Namespace Data.PurchaseLedger
    ''' <summary>
    ''' One instance holds a single in-progress posting, so only one post should be built at a time
    ''' per instance.
    ''' </summary>
    Public Class TransactionService
        Inherits Obtaza.SageLink.ServiceManagerBase

        ''' <summary>
        ''' Created by each header builder and read by the split builders, so a split builder can
        ''' only run after a header builder has replaced this object for the current record.
        ''' </summary>
        Private _transactionPost As SageDataObject250.TransactionPost
        ''' <summary>
        ''' Only the invoice split builder reads this flag; payment and receipt lines always compute
        ''' tax from a rate.
        ''' </summary>
        Private _forceTaxValue As Boolean
#Region " Public Properties "
        ''' <summary>
        ''' When True, invoice lines post each analysis item's supplied TaxValue instead of a tax
        ''' amount computed from its tax code's rate.
        ''' </summary>
        Public Property ForceTaxValue() As Boolean
            Get
                Return _forceTaxValue
            End Get
            Set(ByVal Value As Boolean)
                _forceTaxValue = Value
            End Set
        End Property
#End Region

#Region " New "
        Public Sub New(ByVal log As XmlLogWriter)
            MyBase.New(log)
        End Sub
#End Region

#Region " Import Transactions "
        Public Function ImportTransactions(ByVal dataRecords As DataRecordCollection) As Boolean
            ' Validation gates the whole batch: if any record fails, Return Nothing in this
            ' Boolean function yields False and no record is posted or raises events.
            Try
                ' Validate the data
                If ValidateDataCollection(dataRecords) = False Then Return Nothing

                ' Process each data item
                Dim transaction As TransactionRecord
                ' Each record is posted on its own, so earlier records stay posted when a later
                ' one fails.
                For Each transaction In dataRecords
                    ' Raise the Before Data Processing Event
                    RaiseBeforeDataProcessingEvent(New BeforeDataProcessingEventArgs(transaction))

                    ' Process the data item
                    Try
                        ' Types are matched in pairs, so invoices and pro-formas share one
                        ' builder, and payments and returns share the other.
                        Select Case transaction.TransactionType

                            Case TransactionTypeEnum.PurchaseInvoice, TransactionTypeEnum.PurchaseProformaInvoice
                                ' Create Invoice / Proforma Invoice
                                CreatePurchaseInvoiceCreditHeaderRecord(transaction)

                            Case TransactionTypeEnum.PaymentReceipt, TransactionTypeEnum.PaymentReturn
                                ' Create Payment / Repayment
                                CreatePurchasePaymentReceiptHeaderRecord(transaction)

                            Case Else
                                ' Unrecognised transaction type
                                Throw New Exception(String.Format("Invalid Transaction type id: {0}", transaction.TransactionType))
                        End Select

                    Catch ex As Exception
                        ' The error is stored on the record and the loop carries on; the Finally
                        ' block still raises the After event for a failed record.
                        transaction.Exceptions.Add(ex)
                        WriteLog(transaction, ex.Message, EventLogEntryType.Error)
                    Finally
                        ' Raise the After Data Processing Event
                        RaiseAfterDataProcessingEvent(New AfterDataProcessingEventArgs(transaction))
                    End Try
                Next

                ' The result comes from the collection's HasErrors flag, not from a count kept in
                ' this loop.
                Return (dataRecords.HasErrors = False)
            Catch ex As Exception
                ' Only errors outside the per-record Try reach here; they are logged and then
                ' thrown again to the caller.
                WriteLog(String.Format("Critical Error: {0}", ex.Message), EventLogEntryType.Error)
                Throw ex
            End Try
        End Function
#End Region

#Region "Validate Data Collection"
        ''' <summary>
        ''' Checks every record, even after one fails, so each record ends with its own list of
        ''' exceptions, and returns True only when none failed.
        ''' </summary>
        Public Function ValidateDataCollection(ByVal dataRecords As DataRecordCollection) As Boolean
            Try
                ' Initialise the error flag
                Dim hasErrors As Boolean = False

                ' Process each transaction
                Dim transaction As TransactionRecord
                ' Exceptions are cleared first, so errors left from an earlier run do not carry
                ' over into this result.
                For Each transaction In dataRecords
                    ' Clear any previous errors
                    transaction.Exceptions.Clear()
                    ' The supplier lookup comes before the type checks, so an unknown account
                    ' fails the record whatever its type.
                    Try
                        ' Validate the supplier account number
                        MySage.GetSupplierAccount(transaction.SupplierAccountNumber)

                        ' Validate NominalCode, CostCentre (Department) and TaxCode
                        Select Case transaction.TransactionType
                            Case TransactionTypeEnum.PurchaseInvoice, TransactionTypeEnum.PurchaseProformaInvoice
                                ' Without analysis entries, the header's own amount and codes are
                                ' checked; the invoice split builder adds lines only from
                                ' NominalAnalysis entries.
                                If transaction.NominalAnalysis.Count = 0 Then
                                    ' No Nominal Analysis is present, so remaining validation goes here
                                    If transaction.GoodsValue = 0 Then Throw New Exception("Amount cannot be zero")
                                    ' Blank or whitespace-only nominal and department codes skip
                                    ' the lookup, so only non-blank codes must exist.
                                    If transaction.NominalCode.Trim() <> String.Empty Then MySage.GetNominalCode(transaction.NominalCode)
                                    If transaction.Department.Trim <> String.Empty Then MySage.GetDepartment(transaction.Department)
                                    If transaction.TaxCode.Trim() = String.Empty Then Throw New Exception("VAT code must be provided!")
                                Else
                                    ' Nominal Analysis is present
                                    ' so validate each entry
                                    Dim nominalAnalysis As NominalAnalysisRecord
                                    ' The first bad entry throws and ends checking of that record,
                                    ' so later entries' errors are not reported.
                                    For Each nominalAnalysis In transaction.NominalAnalysis
                                        If nominalAnalysis.GoodsValue = 0 Then Throw New Exception("Amount must be provided for each nominal analysis item!")
                                        ' The nominal account is compared without trimming, so a
                                        ' whitespace-only value passes this test and is sent to
                                        ' the lookup.
                                        If nominalAnalysis.NominalAccount = String.Empty Then Throw New Exception("Nominal account must be provided for each nominal analysis item!")
                                        MySage.GetNominalCode(nominalAnalysis.NominalAccount)
                                        If nominalAnalysis.CostCentre <> String.Empty Then MySage.GetDepartment(nominalAnalysis.CostCentre)
                                        If nominalAnalysis.TaxCode.Trim() = String.Empty Then Throw New Exception("VAT code must be provided for each tax analysis item!")
                                    Next
                                End If
                            ' Payments and returns need a non-zero amount and a bank reference
                            ' that the bank lookup accepts.
                            Case TransactionTypeEnum.PaymentReceipt, TransactionTypeEnum.PaymentReturn
                                If transaction.GoodsValue = 0 Then Throw New Exception("Amount cannot be zero!")
                                If transaction.BankReference.Trim() = String.Empty Then Throw New Exception("No Bank Reference must be priovided for each Payment/Receipt!")
                                MySage.GetBank(transaction.BankReference)
                            Case Else
                                Throw New Exception(String.Format("Invalid Transaction type id: {0}", transaction.TransactionType))
                        End Select

                    Catch ex As Exception
                        ' The message names the reference, type and account, and the original
                        ' exception is kept as the inner exception.
                        hasErrors = True
                        Dim message As String = "Tran ID: {0}, Type: {1}, A/C Ref: {2}, Error: {3}"
                        message = String.Format(message, transaction.TransactionReference, transaction.TransactionType.ToString(), transaction.SupplierAccountNumber, ex.Message)
                        transaction.Exceptions.Add(New Exception(message, ex))
                    End Try
                Next

                ' Return the validation result
                Return (hasErrors = False)

            Catch ex As Exception
                ' The new exception carries only the original message text.
                Throw New Exception(String.Format("Data Validation failed due to an unexpected error: {0}", ex.Message))
            End Try
        End Function
#End Region

#Region " Post an Invoice "
        ''' <summary>
        ''' Builds and posts one invoice or pro-forma; any exception goes to ImportTransactions,
        ''' which records it against lineData.
        ''' </summary>
        Public Sub CreatePurchaseInvoiceCreditHeaderRecord(ByVal lineData As TransactionRecord)
            ' Create the new Sage objects
            Me._transactionPost = MySage.SageApplication.Line50.CreateObject("TransactionPost")
            ' The currency object is used only to fetch the supplier currency's exchange rate for
            ' the header.
            Dim currency As SageDataObject250.CurrencyData = MySage.SageApplication.Line50.CreateObject("CurrencyData")

            ' Create a new transaction post object and set the appropriate type code
            Select Case lineData.TransactionType
                Case TransactionTypeEnum.PurchaseInvoice
                    ' Invoice ==> (4 + 2)
                    Me._transactionPost.Header("TYPE").Value = CByte(6)
                Case TransactionTypeEnum.PurchaseProformaInvoice
                    ' Credit ==> (5 + 2)
                    Me._transactionPost.Header("TYPE").Value = CByte(7)
                ' ImportTransactions sends only the two invoice types here, so this branch is
                ' reached only by other callers.
                Case Else
                    Throw New Exception(String.Format("Invalid Transaction type id: {0}", lineData.TransactionType))
            End Select

            ' Read the supplier account
            Dim supplierAccount As SageDataObject250.PurchaseRecord = MySage.GetSupplierAccount(lineData.SupplierAccountNumber)

            ' Configure the Posting Header information
            Me._transactionPost.Header("CURRENCY").value = supplierAccount.Fields.Item("CURRENCY").Value
            ' The account reference is taken from the Sage supplier record, not from the imported
            ' number.
            Me._transactionPost.Header("ACCOUNT_REF").Value = supplierAccount.Fields.Item("ACCOUNT_REF").Value
            Me._transactionPost.Header("DATE").Value = lineData.TransactionDate
            Me._transactionPost.Header("POSTED_DATE").Value = lineData.TransactionDate
            Me._transactionPost.Header("INV_REF").Value = lineData.TransactionReference

            ' Configure the currency information
            currency.Read(Convert.ToByte(supplierAccount.Fields.Item("CURRENCY").Value) + 1)
            ' The currency record is read at the supplier's currency number plus one, so currency
            ' 0 reads record 1; its EXCHANGE_RATE becomes the header's FOREIGN_RATE.
            Dim exchangeRate As Double = currency.Fields.Item("EXCHANGE_RATE").Value
            Me._transactionPost.Header("FOREIGN_RATE").Value = exchangeRate
            Me._transactionPost.Header("CURRENCY").Value = supplierAccount.Fields.Item("CURRENCY").Value

            ' Create new line
            CreatePurchaseInvoiceSplitRecord(lineData)

            ' Post the invoice
            If Me._transactionPost.Update Then
                ' The posting number is saved on the record only after Update succeeds.
                lineData.ReturnedURN = Me._transactionPost.PostingNumber
            Else
                ' The reason text comes from the Sage engine's last error after the failed Update.
                Throw New Exception(String.Format("Invoice/Credit Note Posting failed for the following reason: {0}", MySage.SageApplication.Line50SDOEngine.LastError.Text))
            End If
        End Sub
        ''' <summary>
        ''' Adds one split line to _transactionPost for each nominal analysis entry, so the header
        ''' builder must have created it first.
        ''' </summary>
        Public Sub CreatePurchaseInvoiceSplitRecord(ByVal lineData As TransactionRecord)
            Dim splitRecord As SageDataObject250.SplitData
            ' Configure the data analysis information (Line items)
            Dim nominalAnalysis As NominalAnalysisRecord
            ' An exception in any entry leaves the loop and reaches the header builder before
            ' Update, so the invoice is not posted.
            For Each nominalAnalysis In lineData.NominalAnalysis
                Try
                    ' Create a new split line
                    splitRecord = Me._transactionPost.Items.Add

                    ' Validate the nominal, department and tax codes
                    MySage.GetNominalCode(nominalAnalysis.NominalAccount)
                    ' The split line uses CostCentre, the code that validation checked, and looks it
                    ' up again here.
                    If nominalAnalysis.CostCentre <> String.Empty Then MySage.GetDepartment(nominalAnalysis.CostCentre)
                    ' The tax rate is read for every line, even when ForceTaxValue means it will
                    ' not be used.
                    Dim taxRate As Decimal = MySage.GetTaxRate(nominalAnalysis.TaxCode)

                    ' Configure the line details
                    splitRecord.Fields.Item("TYPE").Value = Me._transactionPost.Header("TYPE").Value
                    splitRecord.Fields.Item("NOMINAL_CODE").Value = nominalAnalysis.NominalAccount.ToUpper
                    splitRecord.Fields.Item("DEPT_NUMBER").Value = nominalAnalysis.CostCentre.ToUpper
                    ' The tax code loses every "T" and is converted to a number, so "T1" is stored
                    ' as 1; a code that is still not numeric makes Convert throw.
                    splitRecord.Fields.Item("TAX_CODE").Value = Convert.ToInt16(nominalAnalysis.TaxCode.Replace("T", ""))
                    ' Negative amounts are made positive, so -150 and 150 post the same net value.
                    splitRecord.Fields.Item("NET_AMOUNT").Value = Math.Abs(nominalAnalysis.GoodsValue)
                    splitRecord.Fields.Item("FOREIGN_NET_AMOUNT").Value = Math.Abs(nominalAnalysis.GoodsValue)
                    ' When forced, the supplied TaxValue is posted with its sign dropped, like the net.
                    ' Otherwise tax is the positive net times the code's rate, and the foreign
                    ' amounts always equal the base amounts, whatever the exchange rate.
                    If Me._forceTaxValue = True Then
                        splitRecord.Fields.Item("TAX_AMOUNT").Value = Math.Abs(nominalAnalysis.TaxValue)
                        splitRecord.Fields.Item("FOREIGN_TAX_AMOUNT").Value = Math.Abs(nominalAnalysis.TaxValue)
                    Else
                        ' For example, goods of -100 at a 20 percent rate give abs(-100 * 20 /
                        ' 100) = 20.
                        splitRecord.Fields.Item("TAX_AMOUNT").Value = Math.Abs(nominalAnalysis.GoodsValue * taxRate / 100)
                        splitRecord.Fields.Item("FOREIGN_TAX_AMOUNT").Value = Math.Abs(nominalAnalysis.GoodsValue * taxRate / 100)
                    End If
                    splitRecord.Fields.Item("DATE").Value = lineData.TransactionDate
                    ' Each line takes its reference and details from its own analysis entry, not
                    ' from the transaction header.
                    splitRecord.Fields.Item("INTERNAL_REF").Value = nominalAnalysis.ReferenceNumber
                    splitRecord.Fields.Item("DETAILS").Value = nominalAnalysis.Narrative

                Catch ex As Exception
                    ' Re-throw exception
                    Throw
                End Try
            Next
        End Sub
#End Region

#Region " Post a Payment or Receipt "
        ''' <summary>
        ''' Builds and posts one payment or return in the same order as the invoice builder, with
        ''' bank details added.
        ''' </summary>
        Public Sub CreatePurchasePaymentReceiptHeaderRecord(ByVal lineData As TransactionRecord)
            ' Create the new Sage objects
            Me._transactionPost = MySage.SageApplication.Line50.CreateObject("TransactionPost")

            ' Create a new transaction post object and set the appropriate type code
            Select Case lineData.TransactionType
                Case TransactionTypeEnum.PaymentReceipt
                    ' Receipt ==> Change direction (6 + 3)
                    Me._transactionPost.Header("TYPE").Value = CByte(9)
                Case TransactionTypeEnum.PaymentReturn
                    ' Payment ==> Change direction (5 + 3)
                    Me._transactionPost.Header("TYPE").Value = CByte(8)
                Case Else
                    Throw New Exception(String.Format("Invalid Transaction type id: {0}", lineData.TransactionType))
            End Select

            ' Read the supplier account
            Dim supplierAccount As SageDataObject250.PurchaseRecord = MySage.GetSupplierAccount(lineData.SupplierAccountNumber)

            ' Configure the Posting Header information
            Me._transactionPost.Header("CURRENCY").value = supplierAccount.Fields.Item("CURRENCY").Value
            Me._transactionPost.Header("ACCOUNT_REF").Value = supplierAccount.Fields.Item("ACCOUNT_REF").Value
            Me._transactionPost.Header("DATE").Value = lineData.TransactionDate
            Me._transactionPost.Header("POSTED_DATE").Value = lineData.TransactionDate
            Me._transactionPost.Header("INV_REF").Value = lineData.TransactionReference
            ' Only payments set header DETAILS, taken from the record's second reference.
            Me._transactionPost.Header("DETAILS").Value = lineData.SecondReference

            ' Configure the bank information
            MySage.GetBank(lineData.BankReference)
            ' The bank code is looked up again here and stored in upper case.
            Me._transactionPost.Header("BANK_CODE").Value = lineData.BankReference.ToUpper

            ' Create new line
            CreatePurchasePaymentReceiptSplitRecord(lineData)

            ' Post payment
            If Me._transactionPost.Update Then
                lineData.ReturnedURN = Me._transactionPost.PostingNumber
            Else
                Throw New Exception(String.Format("Receipt / Payment Posting failed for the following reason: {0}", MySage.SageApplication.Line50SDOEngine.LastError.Text))
            End If
        End Sub
        ''' <summary>
        ''' Adds exactly one split line from the record's header amount; unlike invoice lines, it
        ''' sets no nominal code, department or foreign amounts.
        ''' </summary>
        Public Sub CreatePurchasePaymentReceiptSplitRecord(ByVal lineData As TransactionRecord)
            ' Create a new split line
            Dim splitRecord As SageDataObject250.SplitData = Me._transactionPost.Items.Add

            ' Make sure that the correct tax percentage is determined based on payment/receipt
            Dim taxRate As Decimal = MySage.GetTaxRate(9)

            ' Configure the line details
            splitRecord.Fields.Item("TAX_CODE").Value = CShort(9)
            splitRecord.Fields.Item("TYPE").Value = Me._transactionPost.Header("TYPE").Value
            splitRecord.Fields.Item("NET_AMOUNT").Value = Math.Abs(lineData.GoodsValue)
            ' For example, an amount of -200 at a 5 percent rate gives a tax amount of 10; the
            ' sign of the amount is dropped.
            splitRecord.Fields.Item("TAX_AMOUNT").Value = Math.Abs(lineData.GoodsValue * taxRate / 100)
            splitRecord.Fields.Item("DATE").Value = lineData.TransactionDate
            splitRecord.Fields.Item("INTERNAL_REF").Value = lineData.TransactionReference
        End Sub
#End Region

    End Class
End Namespace
