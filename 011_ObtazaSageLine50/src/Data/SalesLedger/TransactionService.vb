' Imports sales-ledger transaction records into the accounting system through its data object
' library. Every record is validated first, and then each one is posted as a transaction with a
' header and one or more split lines. ImportTransactions drives the flow: it calls
' ValidateDataCollection, stops if any record fails, and otherwise routes each record by type to
' the invoice/credit builder or the payment/receipt builder. Each builder creates a fresh
' TransactionPost in the shared _transactionPost field, fills the header, adds splits that copy
' the header's TYPE, then calls Update and stores the posting number on the record.
Imports SDO = SageDataObject220
Imports Obtaza.SageLink
Imports Obtaza.SageLink.Collections
Imports Obtaza.SageLink.ObjectStore
Imports Obtaza.SageLink.ObjectStore.SalesLedger
Imports Obtaza.Diagnostics

Namespace Data.SalesLedger

    Public Class TransactionService
        Inherits Obtaza.SageLink.ServiceManagerBase

        ''' <summary>
        ''' Holds the posting being built for the current record. The header methods replace it, and
        ''' the split methods add items to whatever it holds, so the split methods only work after a
        ''' header method has created it, and one instance builds one posting at a time.
        ''' </summary>
        Private _transactionPost As SDO.TransactionPost
        ''' <summary>
        ''' When True, split lines take TaxValue from the record as supplied. When False, tax is
        ''' computed as goods value times the tax code's rate divided by 100.
        ''' </summary>
        Private _forceTaxValue As Boolean

        Public Property ForceTaxValue() As Boolean
            Get
                Return _forceTaxValue
            End Get
            Set(ByVal value As Boolean)
                _forceTaxValue = value
            End Set
        End Property

        ''' <summary>
        ''' The log writer goes to the base class, whose WriteLog calls are used below for
        ''' per-record and critical errors.
        ''' </summary>
        Public Sub New(ByVal log As XmlLogWriter)
            MyBase.New(log)

        End Sub

        ''' <summary>
        ''' Returns False without posting anything if any record fails validation. Otherwise it
        ''' posts records one at a time, and a failure on one record is added to that record and
        ''' logged while the rest still post. The result is True only when dataRecords.HasErrors is
        ''' False after posting.
        ''' </summary>
        Public Overloads Function ImportTransactions(ByVal dataRecords As DataRecordCollection) As Boolean
            Try
                If ValidateDataCollection(dataRecords) = False Then
                    Return False
                End If
                For Each transaction As TransactionRecord In dataRecords
                    ' The before and after events bracket every record, and the Finally makes the
                    ' after event fire even when posting throws.
                    RaiseBeforeDataProcessingEvent(New BeforeDataProcessingEventArgs(transaction))
                    Try
                        Select Case transaction.TransactionType
                            ' Opening balance types share the invoice/credit path, which fills in
                            ' defaults for their blank fields.
                            Case TransactionTypeEnum.Invoice, TransactionTypeEnum.CreditNote, TransactionTypeEnum.OpeningBalanceInvoice, TransactionTypeEnum.OpeningBalanceCredit
                                CreateSalesInvoiceCreditHeaderRecord(transaction)
                            Case TransactionTypeEnum.ReceiptPayment, TransactionTypeEnum.SettlementDiscount
                                CreateSalesPaymentReceiptHeaderRecord(transaction)
                            Case Else
                                Throw New Exception(String.Format("Invalid Transaction type id: {0}", transaction.TransactionType))
                        End Select

                    Catch ex As Exception
                        ' Posting errors are stored as the raw exception, while validation errors
                        ' are wrapped with the record's number, type and account.
                        transaction.Exceptions.Add(ex)
                        WriteLog(transaction, ex.Message, EventLogEntryType.Error)
                    Finally
                        RaiseAfterDataProcessingEvent(New AfterDataProcessingEventArgs(transaction))
                    End Try
                Next
                Return (dataRecords.HasErrors = False)
            Catch ex As Exception
                ' Only errors outside the per-record handler reach here, such as an exception from
                ' ValidateDataCollection. They are logged and then passed on to the caller.
                WriteLog(String.Format("Critical Error: {0}", ex.Message), EventLogEntryType.Error)
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Checks every record and returns False if any failed. Each failure is wrapped with record
        ''' number, type and account reference and added to that record's Exceptions, so a caller
        ''' can report every bad record at once. The MySage lookups have their results discarded;
        ''' any exception they raise is caught below and recorded against the record.
        ''' </summary>
        Public Function ValidateDataCollection(ByVal dataRecords As DataRecordCollection) As Boolean
            Try
                Dim validationErrors As Boolean = False
                For Each record As TransactionRecord In dataRecords
                    ' Clearing first means that validating the same collection again reports only
                    ' current problems, not ones left from an earlier run.
                    record.Exceptions.Clear()

                    Try
                        ' Test the customer account
                        MySage.GetCustomerAccount(record.CustomerAccountNumber)

                        ' Check we have all required fields and that that have correct value

                        Select Case record.TransactionType
                            ' Without analysis lines, the record's own goods value, nominal code,
                            ' optional cost centre and tax code must describe a single split. With
                            ' analysis lines, only the lines are checked and the record-level
                            ' fields are ignored.
                            Case TransactionTypeEnum.Invoice, TransactionTypeEnum.CreditNote
                                If record.NominalAnalysis.Count = 0 Then
                                    If record.GoodsValue = 0 Then
                                        Throw New Exception("Amount cannot be zero")
                                    End If
                                    If String.IsNullOrEmpty(record.NominalCode) Then
                                        Throw New Exception("Nominal account must be provided for each nominal analysis item!")
                                    End If
                                    MySage.GetNominalCode(record.NominalCode)

                                    If String.IsNullOrEmpty(record.CostCentre) = False Then
                                        MySage.GetDepartment(record.CostCentre)
                                    End If

                                    If String.IsNullOrEmpty(record.TaxCode) Then
                                        Throw New Exception("VAT code must be provided for each nominal analysis item!")
                                    End If
                                    MySage.GetTaxRate(record.TaxCode)
                                Else
                                    ' The first failing analysis line throws and ends validation
                                    ' of this record, so errors on later lines of the same record
                                    ' are not reported.
                                    For Each ni As NominalAnalysisRecord In record.NominalAnalysis
                                        If ni.GoodsValue = 0 Then
                                            Throw New Exception("Amount must be provided for each nominal analysis item!")
                                        End If
                                        If String.IsNullOrEmpty(ni.NominalAccount) = True Then
                                            Throw New Exception("Nominal account must be provided for each nominal analysis item!")
                                        End If
                                        MySage.GetNominalCode(ni.NominalAccount)

                                        If String.IsNullOrEmpty(ni.CostCentre) = False Then
                                            MySage.GetDepartment(ni.CostCentre)
                                        End If

                                        If String.IsNullOrEmpty(ni.TaxCode) Then
                                            Throw New Exception("VAT code must be provided for each nominal analysis item!")
                                        End If
                                        MySage.GetTaxRate(ni.TaxCode)
                                    Next
                                End If
                            ' Opening balances allow only a single split. Their nominal and tax
                            ' codes may be blank because CreateSalesInvoiceCreditHeaderRecord
                            ' fills defaults for them, so only non-empty values are looked up.
                            Case TransactionTypeEnum.OpeningBalanceInvoice, TransactionTypeEnum.OpeningBalanceCredit
                                If record.NominalAnalysis.Count > 0 Then
                                    Throw New Exception("Opening Balance Invoices cannot have Nominal Analysis Items")
                                End If
                                If record.GoodsValue = 0 Then
                                    Throw New Exception("Amount cannot be zero")
                                End If
                                If String.IsNullOrEmpty(record.NominalCode) = False Then
                                    MySage.GetNominalCode(record.NominalCode)
                                End If

                                If String.IsNullOrEmpty(record.CostCentre) = False Then
                                    MySage.GetDepartment(record.CostCentre)
                                End If

                                If String.IsNullOrEmpty(record.TaxCode) = False Then
                                    MySage.GetTaxRate(record.TaxCode)
                                End If
                            ' Payments and receipts need a non-zero amount and a non-blank bank
                            ' reference, which is then looked up with GetBank.
                            Case TransactionTypeEnum.ReceiptPayment, TransactionTypeEnum.SettlementDiscount
                                If record.GoodsValue = 0 Then
                                    Throw New Exception("Amount cannot be zero!")
                                End If
                                If record.BankReference.Trim = String.Empty Then
                                    Throw New Exception("No Bank Reference must be priovided for each Payment/Receipt!")
                                Else
                                    MySage.GetBank(record.BankReference)
                                End If
                            Case Else
                                Throw New Exception(String.Format("Invalid Transaction type id: {0}", record.TransactionType))
                        End Select

                    Catch ex As Exception
                        ' The flag is set but the loop continues, so every record is still
                        ' validated and collects its own errors.
                        validationErrors = True
                        Dim message As String = "Tran ID: {0}, Type: {1}, A/C Ref: {2}, Error: {3}"
                        message = String.Format(message, record.RecordNumber, record.TransactionType.ToString, record.CustomerAccountNumber, ex.Message)
                        record.Exceptions.Add(New Exception(message, ex))
                    End Try
                Next
                Return (validationErrors = False)
            Catch ex As Exception
                ' Reached only by errors outside the per-record Try, such as a failure while
                ' iterating the collection.
                Throw New Exception(String.Format("Data Validation failed due to an unexpected error: {0}", ex.Message))
            End Try
        End Function


#Region " Sales Invoice/Credit Note SDO Objects "

        ''' <summary>
        ''' Builds and posts one invoice or credit note. Invoice types set header TYPE 1 and credit
        ''' types set TYPE 2. Currency and account reference come from the stored customer record.
        ''' On success the posting number goes to ReturnedURN; on failure an exception carries the
        ''' engine's last error text.
        ''' </summary>
        Public Sub CreateSalesInvoiceCreditHeaderRecord(ByVal dataRecord As TransactionRecord)

            ' A new posting object for each record keeps split items from the previous record off
            ' this one.
            _transactionPost = CType(MySage.SageApplication.Line50.CreateObject("TransactionPost"), SDO.TransactionPost)

            Select Case dataRecord.TransactionType
                Case TransactionTypeEnum.Invoice, TransactionTypeEnum.OpeningBalanceInvoice
                    _transactionPost.Header("TYPE").Value = CByte(1)
                Case TransactionTypeEnum.CreditNote, TransactionTypeEnum.OpeningBalanceCredit
                    _transactionPost.Header("TYPE").Value = CByte(2)
                Case Else
                    Throw New Exception(String.Format("Invalid Transaction type id: {0}", dataRecord.TransactionType))
            End Select

            ' Defaults are written back into the record itself, so the caller sees them after
            ' import. For example, an opening balance invoice with a blank tax code is posted with
            ' "T9", and its TaxCode then reads "T9". A blank nominal code becomes the account
            ' returned by GetNominalControlAccount.
            If dataRecord.TransactionType = TransactionTypeEnum.OpeningBalanceCredit Or dataRecord.TransactionType = TransactionTypeEnum.OpeningBalanceInvoice Then
                If String.IsNullOrEmpty(dataRecord.SecondReference) Then
                    dataRecord.SecondReference = "Opening Balance"
                End If
                If String.IsNullOrEmpty(dataRecord.TaxCode) Then
                    dataRecord.TaxCode = "T9"
                End If
                If String.IsNullOrEmpty(dataRecord.NominalCode) Then
                    dataRecord.NominalCode = MySage.GetNominalControlAccount(CType(13, SDO.ControlAccounts))
                End If
            End If

            ' The header's currency and account reference are copied from the customer returned
            ' here, not from fields on the record.
            Dim customer As SDO.SalesRecord = MySage.GetCustomerAccount(dataRecord.CustomerAccountNumber)

            ' Set transaction header values

            _transactionPost.Header("CURRENCY").value = customer.Fields.Item("CURRENCY").Value
            _transactionPost.Header("ACCOUNT_REF").Value = customer.Fields.Item("ACCOUNT_REF").Value
            _transactionPost.Header("DATE").Value = dataRecord.TransactionDate

            _transactionPost.Header("POSTED_DATE").Value = dataRecord.TransactionDate

            _transactionPost.Header("INV_REF").Value = dataRecord.TransactionReference

            _transactionPost.Header("DETAILS").Value = dataRecord.SecondReference

            ' A record with no analysis lines posts one split from its own fields. Otherwise it
            ' posts one split per analysis line, and the record-level goods value is not used.
            If dataRecord.NominalAnalysis.Count = 0 Then
                CreateSalesInvoiceSplitRecord(dataRecord)
            Else
                CreateSalesInvoiceSplitRecords(dataRecord)
            End If

            ' A False result becomes an exception carrying the engine's last error text, which
            ' ImportTransactions then records against this record.
            If _transactionPost.Update Then
                ' Set the ERP Transaction Number
                dataRecord.ReturnedURN = _transactionPost.PostingNumber
            Else
                Throw New Exception(String.Format("Invoice/Credit Note Posting failed for the following reason: {0}", MySage.SageApplication.Line50SDOEngine.LastError.Text))
            End If

        End Sub

        ''' <summary>
        ''' Builds the single split from record-level fields. Amounts always go in as positive
        ''' values through Math.Abs, and the split's TYPE copied from the header carries the
        ''' direction. For example, GoodsValue -100 at a rate of 20 with ForceTaxValue False gives
        ''' NET_AMOUNT 100 and TAX_AMOUNT 20.
        ''' </summary>
        Private Sub CreateSalesInvoiceSplitRecord(ByVal dataRecord As TransactionRecord)

            ' Perform final nominal code check
            MySage.GetNominalCode(dataRecord.NominalCode)

            If String.IsNullOrEmpty(dataRecord.CostCentre) = False Then
                MySage.GetDepartment(dataRecord.CostCentre)
            End If

            Dim splitData As SDO.SplitData

            ' The rate is treated as a percentage, hence the division by 100 below.
            Dim rate As Decimal = MySage.GetTaxRate(dataRecord.TaxCode)

            splitData = _transactionPost.Items.Add

            ' The header's TYPE must already be set, because it is copied here.
            splitData.Fields.Item("TYPE").Value = _transactionPost.Header("TYPE").Value

            splitData.Fields.Item("NOMINAL_CODE").Value = dataRecord.NominalCode.ToUpper
            ' The If fallback stops ToUpper from failing on a Nothing cost centre, so a missing
            ' cost centre is written as an empty department.
            splitData.Fields.Item("DEPT_NUMBER").Value = If(dataRecord.CostCentre, String.Empty).ToUpper
            splitData.Fields.Item("TAX_CODE").Value = dataRecord.TaxCode
            splitData.Fields.Item("NET_AMOUNT").Value = Math.Abs(dataRecord.GoodsValue)
            If _forceTaxValue Then
                splitData.Fields.Item("TAX_AMOUNT").Value = Math.Abs(dataRecord.TaxValue)
            Else
                ' The computed tax is not rounded here: 33.33 at a rate of 20 gives 6.666.
                splitData.Fields.Item("TAX_AMOUNT").Value = Math.Abs(dataRecord.GoodsValue * rate / 100)
            End If
            splitData.Fields.Item("DATE").Value = dataRecord.TransactionDate

            splitData.Fields.Item("INTERNAL_REF").Value = dataRecord.TransactionReference
            splitData.Fields.Item("DETAILS").Value = dataRecord.SecondReference

        End Sub

        ''' <summary>
        ''' Adds one split per analysis line, each with its own nominal code, cost centre, tax code
        ''' and amounts. The reference and details come from the line's ReferenceNumber and
        ''' Narrative, while the date comes from the parent record.
        ''' </summary>
        Private Sub CreateSalesInvoiceSplitRecords(ByVal dataRecord As TransactionRecord)

            For Each nominalRecord As NominalAnalysisRecord In dataRecord.NominalAnalysis

                Dim splitData As SDO.SplitData = _transactionPost.Items.Add

                MySage.GetNominalCode(nominalRecord.NominalAccount)
                ' VB string comparison treats Nothing as equal to String.Empty, so a missing cost
                ' centre skips the department lookup just as an empty one does.
                If nominalRecord.CostCentre <> String.Empty Then
                    MySage.GetDepartment(nominalRecord.CostCentre)
                End If

                Dim rate As Decimal = MySage.GetTaxRate(nominalRecord.TaxCode)

                splitData.Fields.Item("TYPE").Value = _transactionPost.Header("TYPE").Value

                splitData.Fields.Item("NOMINAL_CODE").Value = nominalRecord.NominalAccount.ToUpper
                splitData.Fields.Item("DEPT_NUMBER").Value = If(nominalRecord.CostCentre, String.Empty).ToUpper
                splitData.Fields.Item("TAX_CODE").Value = nominalRecord.TaxCode
                splitData.Fields.Item("NET_AMOUNT").Value = Math.Abs(nominalRecord.GoodsValue)
                If _forceTaxValue Then
                    splitData.Fields.Item("TAX_AMOUNT").Value = Math.Abs(nominalRecord.TaxValue)
                Else
                    splitData.Fields.Item("TAX_AMOUNT").Value = Math.Abs(nominalRecord.GoodsValue * rate / 100)
                End If
                splitData.Fields.Item("DATE").Value = dataRecord.TransactionDate

                splitData.Fields.Item("INTERNAL_REF").Value = nominalRecord.ReferenceNumber
                splitData.Fields.Item("DETAILS").Value = nominalRecord.Narrative

            Next

        End Sub

#End Region


#Region " Sales Receipt/Payment SDO Objects "

        ''' <summary>
        ''' Builds and posts one receipt/payment (header TYPE 4) or settlement discount (header TYPE
        ''' 24). It uses the same customer-derived header fields as invoices, adds a bank code and
        ''' then a single split.
        ''' </summary>
        Public Sub CreateSalesPaymentReceiptHeaderRecord(ByVal dataRecord As TransactionRecord)

            _transactionPost = CType(MySage.SageApplication.Line50.CreateObject("TransactionPost"), SDO.TransactionPost)

            Select Case dataRecord.TransactionType
                Case TransactionTypeEnum.ReceiptPayment
                    _transactionPost.Header("TYPE").Value = CType(4, Byte)
                Case TransactionTypeEnum.SettlementDiscount
                    _transactionPost.Header("TYPE").Value = CType(24, Byte)
                Case Else
                    Throw New Exception(String.Format("Invalid Transaction type id: {0}", dataRecord.TransactionType))
            End Select

            ' Check our customer account exists
            Dim customer As SDO.SalesRecord = MySage.GetCustomerAccount(dataRecord.CustomerAccountNumber)

            ' Set transaction header values

            _transactionPost.Header("CURRENCY").value = customer.Fields.Item("CURRENCY").Value
            _transactionPost.Header("ACCOUNT_REF").Value = customer.Fields.Item("ACCOUNT_REF").Value
            _transactionPost.Header("DATE").Value = dataRecord.TransactionDate

            _transactionPost.Header("POSTED_DATE").Value = dataRecord.TransactionDate

            _transactionPost.Header("INV_REF").Value = dataRecord.TransactionReference

            _transactionPost.Header("DETAILS").Value = dataRecord.SecondReference

            ' The bank reference is looked up again before being written, upper-cased, to
            ' BANK_CODE.
            MySage.GetBank(dataRecord.BankReference)
            _transactionPost.Header("BANK_CODE").Value = dataRecord.BankReference.ToUpper

            CreateSalesPaymentReceiptSplitRecord(dataRecord)

            If _transactionPost.Update Then
                ' Set the ERP Transaction Number
                dataRecord.ReturnedURN = _transactionPost.PostingNumber
            Else
                Throw New Exception(String.Format("Receipt / Payment Posting failed for the following reason: {0}", MySage.SageApplication.Line50SDOEngine.LastError.Text))
            End If


        End Sub

        ''' <summary>
        ''' Adds the single split for a receipt or payment using the not-applicable tax code from
        ''' MySage.Constants. ForceTaxValue is not consulted here, and no nominal code or department
        ''' is set. It is public but relies on _transactionPost having been created by
        ''' CreateSalesPaymentReceiptHeaderRecord.
        ''' </summary>
        Public Sub CreateSalesPaymentReceiptSplitRecord(ByVal dataRecord As TransactionRecord)

            ' Add the split data
            Dim splitData As SDO.SplitData = _transactionPost.Items.Add

            Dim rate As Decimal = MySage.GetTaxRate(MySage.Constants.TaxCode.NotApplicable)

            splitData.Fields.Item("TAX_CODE").Value = MySage.Constants.TaxCode.NotApplicable

            splitData.Fields.Item("TYPE").Value = _transactionPost.Header("TYPE").Value

            splitData.Fields.Item("NET_AMOUNT").Value = Math.Abs(dataRecord.GoodsValue)
            ' Tax comes from the not-applicable code's rate, so a rate of 0 makes TAX_AMOUNT 0
            ' whatever the goods value.
            splitData.Fields.Item("TAX_AMOUNT").Value = Math.Abs(dataRecord.GoodsValue * rate / 100)

            splitData.Fields.Item("DATE").Value = dataRecord.TransactionDate

            ' The internal reference here is the record number, not TransactionReference as in the
            ' invoice splits.
            splitData.Fields.Item("INTERNAL_REF").Value = dataRecord.RecordNumber

        End Sub

#End Region


    End Class

End Namespace
