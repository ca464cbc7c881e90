Imports Obtaza.SageLink
Imports Obtaza.SageLink.Collections
Imports Obtaza.SageLink.ObjectStore
Imports Obtaza.SageLink.ObjectStore.PurchaseLedger
Imports Obtaza.Diagnostics
Imports SageDataObject220

Namespace Data.PurchaseLedger
    ''' <summary>
    ''' Each record's posting replaces _transactionPost, so one instance posts one record at a time
    ''' and all splits go onto the object made for the current record.
    ''' </summary>
    Public Class TransactionService
        Inherits ServiceManagerBase

#Region "Fields"

        ' Data Objects
        Private _transactionPost As TransactionPost
        ''' <summary>
        ''' Only read for invoice and credit splits; payment and receipt splits always work out
        ''' their tax from the rate.
        ''' </summary>
        Private _forceTaxValue As Boolean
#End Region

#Region "Properties"

        ''' <summary>
        ''' Gets or sets whether to force Sage to use the uploaded tax value. 
        ''' </summary>
        ''' <value>When set to True, Sage will not calculate the tax value and use the one provided.</value>
        ''' <returns>A bool whether the tax value will be left to Sage or not.</returns>
        ''' <remarks></remarks>
        Public Property ForceTaxValue() As Boolean
            Get
                Return _forceTaxValue
            End Get
            Set(ByVal value As Boolean)
                _forceTaxValue = value
            End Set
        End Property

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Initializes a new instance of the <see cref="TransactionService" /> class
        ''' </summary>
        ''' <param name="log">The log</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal log As XmlLogWriter)
            MyBase.New(log)
        End Sub

        ''' <summary>
        ''' Imports the transaction data
        ''' </summary>
        ''' <param name="dataRecords">The data records</param>
        ''' <returns>True if all the records were posted without errors</returns>
        ''' <remarks></remarks>
        Public Function ImportTransactions(ByVal dataRecords As DataRecordCollection) As Boolean
            ' Firstly validate the incoming data records
            Try

                ' All or nothing: if any record fails validation, nothing is posted and each
                ' failing record keeps its error in Exceptions.
                If (Not ValidateDataCollection(dataRecords)) Then
                    Return False
                End If

                ' Secondly process the data records
                For Each lineData As TransactionRecord In dataRecords

                    ' Raise Before Data Processing Event
                    RaiseBeforeDataProcessingEvent(New BeforeDataProcessingEventArgs(lineData))

                    ' Each record has its own handler, so a failed posting is stored on that
                    ' record and logged, and the loop goes on to the next one.
                    Try

                        Select Case lineData.TransactionType

                            Case TransactionTypeEnum.InvoiceOrchargeImportedtoLedger, TransactionTypeEnum.CreditOrCredit_Imported_to_Ledger
                                CreatePurchaseInvoiceCreditHeaderRecord(lineData)

                            Case TransactionTypeEnum.PaymentOrBalancePaymentToLedger, TransactionTypeEnum.ReceiptOrOverpaymentReceiptToLedger
                                CreatePurchasePaymentReceiptHeaderRecord(lineData)

                            Case Else
                                ' Validation has already rejected any other type before this loop
                                ' runs.
                                Throw New Exception(String.Format("Invalid Transaction type id: {0}", lineData.TransactionType))
                        End Select

                    Catch ex As Exception
                        lineData.Exceptions.Add(ex)
                        WriteLog(lineData, ex.Message, EventLogEntryType.Error)
                    Finally
                        ' Raise After Data Processing Event
                        RaiseAfterDataProcessingEvent(New AfterDataProcessingEventArgs(lineData))
                    End Try
                Next lineData

                ' True only when the collection reports no errors once every record has been
                ' tried.
                Return Not (dataRecords.HasErrors)

            Catch ex As Exception
                ' Errors outside a single record are logged as critical and passed to the caller.
                Me.WriteLog(String.Format("Critical Error: {0}", ex.Message), EventLogEntryType.Error)
                Throw ex
            End Try

        End Function

#End Region

#Region "Private Methods"

        ''' <summary>
        ''' Validates the data collection.
        ''' </summary>
        ''' <param name="dataRecords">A DataRecordCollection to be validated.</param>
        ''' <returns>False if any errors are found</returns>
        ''' <remarks></remarks>
        Public Function ValidateDataCollection(ByVal dataRecords As DataRecordCollection) As Boolean

            ' Start with an assumption that there are no errors
            Dim blnErrors As Boolean = False

            Try
                ' Validate the line data
                For Each lineData As TransactionRecord In dataRecords

                    ' Clearing first means errors from an earlier run do not stay on a record that
                    ' now passes.
                    lineData.Exceptions.Clear()

                    Try
                        ' Ensure the supplier account exists
                        MySage.GetSupplierAccount(lineData.SupplierAccountNumber)
                        Select Case lineData.TransactionType
                            Case TransactionTypeEnum.InvoiceOrchargeImportedtoLedger, TransactionTypeEnum.CreditOrCredit_Imported_to_Ledger

                                ' When there is no nominal analysis, validate the transaction itself
                                If lineData.NominalAnalysis.Count = 0 Then

                                    ' Amount cannot be zero
                                    If lineData.GoodsValue = 0 Then
                                        ' Zero is rejected but a negative amount passes; the sign
                                        ' is dropped with Math.Abs when posting.
                                        Throw New Exception("Amount cannot be zero")
                                    End If

                                    ' Ensure the Nominal Code is valid
                                    If lineData.NominalCode.Trim() <> String.Empty Then
                                        ' A blank nominal code is allowed; only a non-blank one is
                                        ' looked up.
                                        MySage.GetNominalCode(lineData.NominalCode)
                                    End If

                                    ' Ensure the Department Code is valid
                                    If lineData.Department.Trim() <> String.Empty Then
                                        MySage.GetDepartment(lineData.Department)
                                    End If

                                    ' A blank or whitespace-only tax code is rejected.
                                    If lineData.TaxCode.Trim() = String.Empty Then
                                        Throw New Exception("VAT code must be provided!")
                                    End If
                                Else
                                    ' For each nominal analysis item, the nominal code must be provided
                                    For Each lineAnalysis As NominalAnalysisRecord In lineData.NominalAnalysis
                                        ' Zero is rejected but negative is allowed; the sign is
                                        ' dropped when posting.
                                        If lineAnalysis.GoodsValue = 0 Then
                                            Throw New Exception("Amount must be provided for each nominal analysis item!")
                                        End If
                                        If lineAnalysis.NominalAccount = String.Empty Then
                                            Throw New Exception("Nominal account must be provided for each nominal analysis item!")
                                        End If
                                        MySage.GetNominalCode(lineAnalysis.NominalAccount)

                                        ' Ensure the Department Code is valid
                                        If lineAnalysis.CostCentre <> String.Empty Then
                                            MySage.GetDepartment(lineAnalysis.CostCentre)
                                        End If
                                        If lineAnalysis.TaxCode.Trim() = String.Empty Then
                                            Throw New Exception("VAT code must be provided for each tax analysis item!")
                                        End If
                                    Next
                                End If
                            ' Payments and receipts skip nominal analysis; only amount and bank
                            ' are checked.
                            Case TransactionTypeEnum.PaymentOrBalancePaymentToLedger, TransactionTypeEnum.ReceiptOrOverpaymentReceiptToLedger

                                ' Amount cannot be zero
                                If lineData.GoodsValue = 0 Then
                                    Throw New Exception("Amount cannot be zero!")
                                End If

                                ' A blank reference is rejected here rather than sent to the bank
                                ' lookup.
                                If lineData.BankReference.Trim() = String.Empty Then
                                    Throw New Exception("No Bank Reference must be priovided for each Payment/Receipt!")
                                End If

                                MySage.GetBank(lineData.BankReference)
                            Case Else
                                Throw New Exception(String.Format("Invalid Transaction type id: {0}", lineData.TransactionType))
                        End Select

                    Catch ex As Exception
                        blnErrors = True
                        Dim exceptionMessage As String = "Tran ID: {0}, Type: {1}, A/C Ref: {2}, Error: {3}"
                        exceptionMessage = String.Format(exceptionMessage, lineData.TransactionReference, lineData.TransactionType.ToString(), lineData.SupplierAccountNumber, ex.Message)
                        ' The original exception is kept as the inner exception.
                        lineData.Exceptions.Add(New Exception(exceptionMessage, ex))
                    End Try
                Next

                ' Evaluate the outcome
                Return (Not blnErrors)
            Catch ex As Exception
                ' Only the message of an unexpected error is carried over; the original exception
                ' is not attached.
                Throw New Exception(String.Format("Data Validation failed due to an unexpected error: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Creates the purchase invoice/credit note (Nominal analysis) header record.
        ''' </summary>
        ''' <param name="lineData">A TransactionRecord containing the data to post.</param>
        ''' <remarks></remarks>
        Public Sub CreatePurchaseInvoiceCreditHeaderRecord(ByVal lineData As TransactionRecord)

            ' Create a new transaction post data object for the purchase invoice/credit note
            Me._transactionPost = MySage.SageApplication.Line50.CreateObject("TransactionPost")

            ' Access the currency data object - to obtain the Sterling exchange rate
            Dim currencyData As CurrencyData = MySage.SageApplication.Line50.CreateObject("CurrencyData")

            Dim exchangeRate As Double

            ' Set up header data
            Select Case lineData.TransactionType
                Case TransactionTypeEnum.InvoiceOrchargeImportedtoLedger
                    ' The TYPE set here is copied onto every split, so it must be set before
                    ' CreatePurchaseInvoiceSplitRecord runs.
                    Me._transactionPost.Header("TYPE").Value = CByte(6)
                Case TransactionTypeEnum.CreditOrCredit_Imported_to_Ledger
                    Me._transactionPost.Header("TYPE").Value = CByte(7)
                Case Else
                    Throw New Exception(String.Format("Invalid Transaction type id: {0}", lineData.TransactionType))
            End Select

            ' Ensure the supplier account exists
            Dim supplierAccount As PurchaseRecord

            ' Access the supplier account
            supplierAccount = MySage.GetSupplierAccount(lineData.SupplierAccountNumber)

            ' Set up header data
            ' Currency
            Me._transactionPost.Header("CURRENCY").value = supplierAccount.Fields.Item("CURRENCY").Value

            ' The account reference comes from the Sage record returned by the lookup, not from
            ' the input.
            Me._transactionPost.Header("ACCOUNT_REF").Value = supplierAccount.Fields.Item("ACCOUNT_REF").Value

            Me._transactionPost.Header("DATE").Value = lineData.TransactionDate
            ' The posted date is the same as the transaction date.
            Me._transactionPost.Header("POSTED_DATE").Value = lineData.TransactionDate
            Me._transactionPost.Header("INV_REF").Value = lineData.TransactionReference

            ' Currency

            ' Access the data object record containing the Currency exchange rate
            currencyData.Read(Convert.ToByte(supplierAccount.Fields.Item("CURRENCY").Value) + 1)

            ' Now set the exchange rate
            exchangeRate = currencyData.Fields.Item("EXCHANGE_RATE").Value

            ' The rate is read from the currency record at the supplier's CURRENCY plus one, e.g.
            ' CURRENCY 0 reads record 1.
            Me._transactionPost.Header("FOREIGN_RATE").Value = exchangeRate

            ' Sort out the currency again
            Me._transactionPost.Header("CURRENCY").Value = supplierAccount.Fields.Item("CURRENCY").Value

            ' Create the split data record
            CreatePurchaseInvoiceSplitRecord(lineData)

            ' Update returns False on failure; the SDO last error text then becomes the exception
            ' stored on the record.
            If (Me._transactionPost.Update()) Then
                ' ReturnedURN is set only when Update succeeds.
                lineData.ReturnedURN = Me._transactionPost.PostingNumber
            Else
                Throw New Exception(String.Format("Invoice/Credit Note Posting failed for the following reason: {0}", MySage.SageApplication.Line50SDOEngine.LastError.Text))
            End If

        End Sub

        ''' <summary>
        ''' Creates the purchase invoice/credit note (Nominal analysis) split record.
        ''' </summary>
        ''' <param name="lineData">A TransactionRecord containing the data which requires to be posted</param>
        ''' <remarks></remarks>
        Public Sub CreatePurchaseInvoiceSplitRecord(ByVal lineData As TransactionRecord)

            Dim splitData As SplitData
            Dim taxRate As Decimal

            ' With no nominal analysis, post a single split from the header-level fields
            If lineData.NominalAnalysis.Count = 0 Then
                splitData = Me._transactionPost.Items.Add()
                taxRate = MySage.GetTaxRate(lineData.TaxCode)
                splitData.Fields("TYPE").Value = Me._transactionPost.Header("TYPE").Value
                splitData.Fields("NOMINAL_CODE").Value = lineData.NominalCode.Trim().ToUpper()
                splitData.Fields("DEPT_NUMBER").Value = lineData.Department.Trim().ToUpper()
                splitData.Fields("TAX_CODE").Value = Convert.ToInt16(lineData.TaxCode.Replace("T", ""))
                splitData.Fields("NET_AMOUNT").Value = Math.Abs(lineData.GoodsValue)
                splitData.Fields("FOREIGN_NET_AMOUNT").Value = Math.Abs(lineData.GoodsValue)
                splitData.Fields("TAX_AMOUNT").Value = Math.Abs(lineData.GoodsValue * taxRate / 100)
                splitData.Fields("FOREIGN_TAX_AMOUNT").Value = Math.Abs(lineData.GoodsValue * taxRate / 100)
                splitData.Fields("DATE").Value = lineData.TransactionDate
                splitData.Fields("INTERNAL_REF").Value = lineData.TransactionReference
            End If

            ' Enumerate through the nominal analysis splits
            For Each lineAnalysis As NominalAnalysisRecord In lineData.NominalAnalysis

                ' Create a new split record
                Try
                    ' Every analysis line adds a split to the same post; an exception on any line
                    ' leaves the record unposted, because Update is never reached.
                    splitData = Me._transactionPost.Items.Add()

                    ' Ensure validity of nominal codes
                    MySage.GetNominalCode(lineAnalysis.NominalAccount)

                    ' Ensure the Department Code is valid
                    If lineAnalysis.CostCentre <> String.Empty Then
                        ' The split uses CostCentre for the department, and a blank CostCentre
                        ' skips the lookup.
                        MySage.GetDepartment(lineAnalysis.CostCentre)
                    End If

                    ' Set the tax rate according to sage
                    taxRate = MySage.GetTaxRate(lineAnalysis.TaxCode)

                    ' Set the split data and split analysis detail
                    splitData.Fields("TYPE").Value = Me._transactionPost.Header("TYPE").Value
                    splitData.Fields("NOMINAL_CODE").Value = lineAnalysis.NominalAccount.ToUpper()
                    ' Upper-cased before it is stored; a blank CostCentre is stored blank.
                    splitData.Fields("DEPT_NUMBER").Value = lineAnalysis.CostCentre.ToUpper()

                    ' Every "T" is removed before conversion, e.g. "T1" becomes 1. Any other
                    ' non-digit makes Convert.ToInt16 throw, which fails the record.
                    splitData.Fields("TAX_CODE").Value = Convert.ToInt16(lineAnalysis.TaxCode.Replace("T", ""))

                    ' The sign is dropped, e.g. -50 posts as 50; the header TYPE decides invoice
                    ' or credit.
                    splitData.Fields("NET_AMOUNT").Value = Math.Abs(lineAnalysis.GoodsValue)
                    ' The foreign net amount gets the same figure as the net amount, with no
                    ' exchange-rate conversion.
                    splitData.Fields("FOREIGN_NET_AMOUNT").Value = Math.Abs(lineAnalysis.GoodsValue)

                    If Me._forceTaxValue = True Then
                        ' The supplied tax value is stored with its sign dropped, like the net
                        ' amount, and Sage does not calculate tax.
                        splitData.Fields("TAX_AMOUNT").Value = Math.Abs(lineAnalysis.TaxValue)
                        splitData.Fields("FOREIGN_TAX_AMOUNT").Value = Math.Abs(lineAnalysis.TaxValue)
                    Else
                        ' Tax is worked out from Sage's rate for the code, e.g. goods -100 at rate
                        ' 20 gives 20.
                        splitData.Fields("TAX_AMOUNT").Value = Math.Abs(lineAnalysis.GoodsValue * taxRate / 100)
                        splitData.Fields("FOREIGN_TAX_AMOUNT").Value = Math.Abs(lineAnalysis.GoodsValue * taxRate / 100)
                    End If

                    splitData.Fields("DATE").Value = lineData.TransactionDate

                    splitData.Fields("INTERNAL_REF").Value = lineAnalysis.ReferenceNumber

                    splitData.Fields("DETAILS").Value = lineAnalysis.Narrative

                Catch ex As Exception
                    ' A bare Throw keeps the original stack trace.
                    Throw
                End Try
            Next

        End Sub

        ''' <summary>
        ''' Creates the purchase ledger payment/receipt header
        ''' </summary>
        ''' <param name="lineData">A TransactionRecord containing the data which requires to be posted</param>
        ''' <remarks></remarks>
        Public Sub CreatePurchasePaymentReceiptHeaderRecord(ByVal lineData As TransactionRecord)

            ' Create a new transaction post data object for the purchase payment/receipt
            Me._transactionPost = MySage.SageApplication.Line50.CreateObject("TransactionPost")

            ' Set up header data
            Select Case lineData.TransactionType
                Case TransactionTypeEnum.PaymentOrBalancePaymentToLedger
                    ' The TYPE set here is copied onto the split, so it must be set before
                    ' CreatePurchasePaymentReceiptSplitRecord runs.
                    Me._transactionPost.Header("TYPE").Value = CByte(9)
                Case TransactionTypeEnum.ReceiptOrOverpaymentReceiptToLedger
                    Me._transactionPost.Header("TYPE").Value = CByte(8)
                Case Else
                    Throw New Exception(String.Format("Invalid Transaction type id: {0}", lineData.TransactionType))
            End Select

            ' Ensure the supplier account exists
            Dim supplierAccount As PurchaseRecord

            ' Access the supplier account
            supplierAccount = MySage.GetSupplierAccount(lineData.SupplierAccountNumber)

            ' Set up header data
            ' Currency
            Me._transactionPost.Header("CURRENCY").value = supplierAccount.Fields.Item("CURRENCY").Value

            Me._transactionPost.Header("ACCOUNT_REF").Value = supplierAccount.Fields.Item("ACCOUNT_REF").Value

            Me._transactionPost.Header("DATE").Value = lineData.TransactionDate
            Me._transactionPost.Header("POSTED_DATE").Value = lineData.TransactionDate
            Me._transactionPost.Header("INV_REF").Value = lineData.TransactionReference
            ' DETAILS comes from SecondReference; invoices and credits do not set it.
            Me._transactionPost.Header("DETAILS").Value = lineData.SecondReference

            ' The bank is looked up again at posting time, after validation.
            MySage.GetBank(lineData.BankReference)

            ' Upper-cased before it is stored; the lookup above uses the reference as given.
            Me._transactionPost.Header("BANK_CODE").Value = lineData.BankReference.ToUpper()

            ' Create the split data record
            CreatePurchasePaymentReceiptSplitRecord(lineData)

            ' On failure the SDO last error text is thrown and ends up in the record's Exceptions.
            If (Me._transactionPost.Update()) Then
                lineData.ReturnedURN = Me._transactionPost.PostingNumber
            Else
                Throw New Exception(String.Format("Receipt / Payment Posting failed for the following reason: {0}", MySage.SageApplication.Line50SDOEngine.LastError.Text))
            End If

        End Sub

        ''' <summary>
        ''' Creates the purchase ledger payment/receipt split
        ''' </summary>
        ''' <param name="lineData">A TransactionRecord containing the data which requires to be posted</param>
        ''' <remarks></remarks>
        Public Sub CreatePurchasePaymentReceiptSplitRecord(ByVal lineData As TransactionRecord)

            Dim splitData As SplitData
            Dim taxRate As Decimal

            ' Create a new split record
            splitData = Me._transactionPost.Items.Add()

            ' Set the tax rate according to sage
            taxRate = MySage.GetTaxRate(CStr(MySage.Constants.TaxCode.NotApplicable))

            ' Set the split data and split analysis detail
            splitData.Fields("TAX_CODE").Value = MySage.Constants.TaxCode.NotApplicable
            splitData.Fields("TYPE").Value = Me._transactionPost.Header("TYPE").Value

            ' A payment or receipt always posts exactly one split, and its amount has the sign
            ' dropped.
            splitData.Fields("NET_AMOUNT").Value = Math.Abs(lineData.GoodsValue)
            splitData.Fields("TAX_AMOUNT").Value = Math.Abs(lineData.GoodsValue * taxRate / 100)
            splitData.Fields("DATE").Value = lineData.TransactionDate

            ' The internal reference repeats the header INV_REF value.
            splitData.Fields("INTERNAL_REF").Value = lineData.TransactionReference

        End Sub
#End Region

    End Class
End Namespace
