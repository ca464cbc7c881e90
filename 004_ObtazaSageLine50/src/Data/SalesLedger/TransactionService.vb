' Posts a batch of TransactionRecord values to the ledger as invoices, credit notes, opening
' balances, payments or receipts. ImportTransactions first runs ValidateDataCollection over the
' whole batch and posts nothing if any record fails. It then sends each record, by transaction
' type, to one of two header builders. Each builder puts a new TransactionPost into the shared
' _transactionPost field, fills its header, and calls a split builder that adds item rows to that
' same object before Update commits it. The split builders therefore only work after a header
' builder has created the object, and one instance can only build one posting at a time.
Imports Obtaza.SageLink
Imports Obtaza.SageLink.ObjectStore
Imports Obtaza.SageLink.Collections
Imports Obtaza.SageLink.ObjectStore.SalesLedger
Imports Obtaza.Diagnostics
Imports Obtaza.SageLine50.Data

Namespace Data.SalesLedger

''' <summary>
''' Provides method to construct and post New Invoices/Credit Notes and Payments to Sage Line 50
''' </summary>
Public Class TransactionService
    Inherits ServiceManagerBase

    ''' <summary>
    ''' Holds the posting being built. Each header builder replaces it at the start, and the split
    ''' builders add their item rows to whatever it holds at that moment.
    ''' </summary>
    Private _transactionPost As SageDataObject250.TransactionPost
    Private _forceTaxValue As Boolean
    ''' <summary>
    ''' When True, split rows take their tax from the record's TaxValue. When False, the tax is
    ''' worked out as a percentage of the goods value using the rate of the row's tax code.
    ''' </summary>
    Public Property ForceTaxValue() As Boolean
        Get
            Return _forceTaxValue
        End Get
        Set(ByVal value As Boolean)
            _forceTaxValue = value
        End Set
    End Property

    ''' <summary>
    ''' Initialises the Line50 import service
    ''' </summary>
    Public Sub New(ByVal log As XmlLogWriter)
        MyBase.New(log)
    End Sub

    ''' <summary>
    ''' Import records to the Sage 50 Sales Ledger as invoices, credit notes, opening balances or payments and receipts.
    ''' </summary>
    ''' <returns>Returns True if the operation completes without error, Returns False if any critical errors occur.</returns>
    Public Function ImportTransactions(ByVal dataRecords As DataRecordCollection) As Boolean

        Try
            ' Validation covers every record before any posting starts, so one bad record stops
            ' the whole batch and returns False with nothing posted.
            If Me.ValidateDataCollection(dataRecords) = False Then Return False

            ' After validation passes, each record is posted on its own. An error in one record is
            ' caught and logged against that record, the loop goes on, and records posted earlier
            ' stay posted.
            For Each dataRecord As TransactionRecord In dataRecords
                RaiseBeforeDataProcessingEvent(New BeforeDataProcessingEventArgs(dataRecord))
                Try
                    Select Case dataRecord.TransactionType
                        Case TransactionTypeEnum.SalesInvoice, TransactionTypeEnum.SalesCreditNote
                            Me.CreateSalesInvoiceCreditHeaderRecord(dataRecord)

                        ' Opening balances use the same builder as ordinary invoices and credits,
                        ' which tells them apart by filling in default references, tax code and
                        ' nominal.
                        Case TransactionTypeEnum.OpeningBalanceInvoice, TransactionTypeEnum.OpeningBalanceCreditNote
                            Me.CreateSalesInvoiceCreditHeaderRecord(dataRecord)

                        Case TransactionTypeEnum.PurchasePayment, TransactionTypeEnum.SalesReceipt
                            Me.CreateSalesPaymentReceiptHeaderRecord(dataRecord)
                        Case Else
                            ' Rejects the same unknown types that validation rejects, so the
                            ' dispatch and the validation agree.
                            Throw New Exception(String.Format("Invalid Transaction type id: {0}", dataRecord.TransactionType))
                    End Select

                Catch ex As Exception
                    dataRecord.Exceptions.Add(ex)
                    Me.WriteLog(dataRecord, ex.Message, EventLogEntryType.Error)
                Finally
                    ' Runs in Finally so every record that raised the before event also raises the
                    ' after event, whether its posting worked or failed.
                    RaiseAfterDataProcessingEvent(New AfterDataProcessingEventArgs(dataRecord))
                End Try
            Next

            ' The result comes from the collection's HasErrors after posting, so a partly posted
            ' batch can return False while its successful records still hold a ReturnedURN.
            Return Not dataRecords.HasErrors

        Catch ex As Exception
            ' Errors that escape the per-record handler, including those from validation itself,
            ' are logged as critical and passed on to the caller.
            Me.WriteLog(String.Format("Critical Error: {0}", ex.Message), EventLogEntryType.Error)
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Validates Customer account and records values are acceptable
    ''' </summary>
    Public Function ValidateDataCollection(ByVal dataRecords As DataRecordCollection) As Boolean

        Try
            Dim hasErrors As Boolean = False

            For Each dataRecord As TransactionRecord In dataRecords

                ' Clearing first means a record that is validated again reports only its current
                ' problems, not errors left over from an earlier run.
                dataRecord.Exceptions.Clear()

                ' The lookup results here are never used. The calls serve only as existence
                ' checks, and any exception they throw is caught below and recorded against this
                ' record.
                Try

                    ' Confirm that the record customer account exists.
                    Dim account As SageDataObject250.SalesRecord = MySage.GetCustomerAccount(dataRecord.CustomerAccountNumber)

                    Select Case dataRecord.TransactionType
                        Case TransactionTypeEnum.SalesInvoice, TransactionTypeEnum.SalesCreditNote

                            ' With no analysis lines, the record's own header fields describe the
                            ' single item, so they must be complete: a non-zero amount, a nominal
                            ' code and a tax code. The cost centre is optional. The amount is
                            ' checked first, so a zero GoodsValue is reported even when the other
                            ' fields are missing.
                            If dataRecord.NominalAnalysis.Count = 0 Then
                                If dataRecord.GoodsValue = CDec(0.00) Then
                                    Throw New Exception("Amount cannot be zero")
                                ElseIf String.IsNullOrEmpty(dataRecord.NominalCode) = True Then
                                    Throw New Exception("Nominal account must be provided for each nominal analysis item!")
                                Else
                                    'Check Nominal Code Exists
                                    Dim nominal As SageDataObject250.NominalRecord = MySage.GetNominalCode(dataRecord.NominalCode)

                                    If String.IsNullOrEmpty(dataRecord.CostCentre) = False Then
                                        'Check Department Code Exists
                                        Dim dept As SageDataObject250.DepartmentRecord = MySage.GetDepartment(dataRecord.CostCentre)
                                    End If
                                    If String.IsNullOrEmpty(dataRecord.TaxCode) Then
                                        Throw New Exception("VAT code must be provided for each nominal analysis item!")
                                    Else
                                        MySage.GetTaxRate(dataRecord.TaxCode)
                                    End If
                                End If
                            Else
                                'Check Nominal Analysis
                                For Each nominalAnalysis As NominalAnalysisRecord In dataRecord.NominalAnalysis
                                    ' Each analysis line is checked the same way. The first
                                    ' failing line throws, so only one problem per record is
                                    ' reported.
                                    If nominalAnalysis.GoodsValue = CDec(0.00) Then
                                        Throw New Exception("Amount must be provided for each nominal analysis item!")
                                    ElseIf String.IsNullOrEmpty(nominalAnalysis.NominalAccount) = True Then
                                        Throw New Exception("Nominal account must be provided for each nominal analysis item!")
                                    Else
                                        'Check Nominal Code Exists
                                        Dim nominal As SageDataObject250.NominalRecord = MySage.GetNominalCode(nominalAnalysis.NominalAccount)
                                        If String.IsNullOrEmpty(nominalAnalysis.CostCentre) = False Then
                                            'Check Department Code Exists
                                            Dim dept As SageDataObject250.DepartmentRecord = MySage.GetDepartment(nominalAnalysis.CostCentre)
                                        End If
                                        If String.IsNullOrEmpty(nominalAnalysis.TaxCode) Then
                                            Throw New Exception("VAT code must be provided for each nominal analysis item!")
                                        Else
                                            MySage.GetTaxRate(nominalAnalysis.TaxCode)
                                        End If
                                    End If
                                Next
                            End If


                        Case TransactionTypeEnum.OpeningBalanceInvoice, TransactionTypeEnum.OpeningBalanceCreditNote
                            ' Opening balances accept only the single-item form. Nominal and tax
                            ' code are checked only when supplied, because
                            ' CreateSalesInvoiceCreditHeaderRecord fills in defaults when they are
                            ' empty.
                            If dataRecord.NominalAnalysis.Count > 0 Then
                                Throw New Exception("Opening Balance Invoices cannot have Nominal Analysis Items")
                            Else
                                If dataRecord.GoodsValue = CDec(0.00) Then Throw New Exception("Amount cannot be zero")
                                If String.IsNullOrEmpty(dataRecord.NominalCode) = False Then
                                    Dim nominal As SageDataObject250.NominalRecord = MySage.GetNominalCode(dataRecord.NominalCode)
                                End If

                                If String.IsNullOrEmpty(dataRecord.CostCentre) = False Then
                                    Dim dept As SageDataObject250.DepartmentRecord = MySage.GetDepartment(dataRecord.CostCentre)
                                End If

                                If String.IsNullOrEmpty(dataRecord.TaxCode) = False Then
                                    MySage.GetTaxRate(dataRecord.TaxCode)
                                End If
                            End If


                        Case TransactionTypeEnum.PurchasePayment, TransactionTypeEnum.SalesReceipt

                            ' Payments and receipts need a non-zero amount and a bank reference
                            ' for an existing bank. A Nothing BankReference also throws on Trim,
                            ' and the catch below records that too.
                            If dataRecord.GoodsValue = CDec(0.00) Then Throw New Exception("Amount cannot be zero!")
                            If dataRecord.BankReference.Trim() = String.Empty Then
                                Throw New Exception("No Bank Reference must be priovided for each Payment/Receipt!")
                            End If
                            MySage.GetBank(dataRecord.BankReference)

                        Case Else
                            Throw New Exception(String.Format("Invalid Transaction type id: {0}", dataRecord.TransactionType))
                    End Select

                Catch ex As Exception
                    hasErrors = True
                    ' Wraps the error with the record number, type and account, so the message
                    ' says which record failed. The original exception is kept as the inner
                    ' exception.
                    Dim msg As String = "Tran ID: {0}, Type: {1}, A/C Ref: {2}, Error: {3}"
                    msg = String.Format(msg, dataRecord.RecordNumber, dataRecord.TransactionType.ToString(), dataRecord.CustomerAccountNumber, ex.Message)
                    dataRecord.Exceptions.Add(New Exception(msg, ex))
                End Try
            Next

            ' Every record is checked even after a failure, so each bad record carries its own
            ' exception. The method returns True only when none failed.
            Return (Not hasErrors)

        Catch ex As Exception
            ' Only the message of the unexpected error is carried into the new exception.
            Throw New Exception(String.Format("Data Validation failed due to an unexpected error: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Construct a SOP_INVOICE_HEADER record.
    ''' </summary>
    ''' <remarks>The DataRecord URN reference is updated with the created record posting number</remarks>
    Public Sub CreateSalesInvoiceCreditHeaderRecord(ByVal dataRecord As TransactionRecord)

        ' A new TransactionPost for each record means no items from an earlier posting carry over.
        ' The split builders below add to this instance.
        _transactionPost = MySage.SageApplication.Line50.CreateObject("TransactionPost")

        Select Case dataRecord.TransactionType
            Case TransactionTypeEnum.SalesInvoice, TransactionTypeEnum.OpeningBalanceInvoice
                ' The header TYPE is 1 for invoices and 2 for credits. Each split row copies it.
                _transactionPost.Header("TYPE").Value = CByte(1)
            Case TransactionTypeEnum.SalesCreditNote, TransactionTypeEnum.OpeningBalanceCreditNote
                _transactionPost.Header("TYPE").Value = CByte(2)
            Case Else
                Throw New Exception(String.Format("Invalid Transaction type id: {0}", dataRecord.TransactionType))
        End Select

        ' These defaults are written back onto the record itself, so the caller sees the filled-in
        ' SecondReference, TaxCode and NominalCode after the call. The nominal default comes from
        ' the control account lookup.
        If dataRecord.TransactionType = TransactionTypeEnum.OpeningBalanceCreditNote Or dataRecord.TransactionType = TransactionTypeEnum.OpeningBalanceInvoice Then
            'CHECK THEY HAVE A VALID SECOND REF, DEFAULT ONE ADDED IF MISSING
            If String.IsNullOrEmpty(dataRecord.SecondReference) = True Then dataRecord.SecondReference = "Opening Balance"
            'TAX CODE DEFAULT ONE ADDED IF MISSING
            If String.IsNullOrEmpty(dataRecord.TaxCode) = True Then dataRecord.TaxCode = "T9"
            'DEFAULT NOMINAL 
            If String.IsNullOrEmpty(dataRecord.NominalCode) = True Then
                dataRecord.NominalCode = MySage.GetNominalControlAccount(CType(13, SageDataObject250.ControlAccounts))
            End If
        End If

        'Customer Account Ref
        Dim account As SageDataObject250.SalesRecord = MySage.GetCustomerAccount(dataRecord.CustomerAccountNumber)
        ' Currency and account reference are copied from the stored customer account rather than
        ' from the input record.
        _transactionPost.Header("CURRENCY").value = account.Fields.Item("CURRENCY").Value
        _transactionPost.Header("ACCOUNT_REF").Value = account.Fields.Item("ACCOUNT_REF").Value
        _transactionPost.Header("DATE").Value = dataRecord.TransactionDate
        ' The transaction date fills both DATE and POSTED_DATE.
        _transactionPost.Header("POSTED_DATE").Value = dataRecord.TransactionDate
        _transactionPost.Header("INV_REF").Value = dataRecord.TransactionReference
        _transactionPost.Header("DETAILS").Value = dataRecord.SecondReference

        ' Without analysis lines, one split is built from the header fields. Otherwise there is
        ' one split per analysis line.
        If dataRecord.NominalAnalysis.Count = 0 Then
            CreateSalesInvoiceSplitRecord(dataRecord)
        Else
            CreateSalesInvoiceSplitRecords(dataRecord)
        End If

        ' Update commits the posting. On success the posting number is stored as ReturnedURN. On
        ' failure the engine's last error text goes into the exception, which ImportTransactions
        ' logs against the record.
        If _transactionPost.Update = True Then
            dataRecord.ReturnedURN = CType(_transactionPost.PostingNumber, Long)
        Else
            Throw New Exception(String.Format("Invoice/Credit Note Posting failed for the following reason: {0}", MySage.SageApplication.Line50SDOEngine.LastError.Text))
        End If

    End Sub

    Private Sub CreateSalesInvoiceSplitRecord(ByVal dataRecord As TransactionRecord)

        ' Repeats the validation lookups. For opening balances this also checks the defaults
        ' filled in by the header builder, which validation never saw.
        MySage.GetNominalCode(dataRecord.NominalCode)
        If String.IsNullOrEmpty(dataRecord.CostCentre) = False Then MySage.GetDepartment(dataRecord.CostCentre)

        'GET THE TAX RATE
        Dim vatRate As Decimal = MySage.GetTaxRate(dataRecord.TaxCode)

        Dim splitData As SageDataObject250.SplitData = _transactionPost.Items.Add
        splitData.Fields.Item("TYPE").Value = _transactionPost.Header("TYPE").Value
        splitData.Fields.Item("NOMINAL_CODE").Value = dataRecord.NominalCode.ToUpper
        ' If swaps a Nothing cost centre for an empty string so ToUpper cannot fail. Codes are
        ' stored in upper case.
        splitData.Fields.Item("DEPT_NUMBER").Value = If(dataRecord.CostCentre, String.Empty).ToUpper
        splitData.Fields.Item("TAX_CODE").Value = dataRecord.TaxCode
        ' The sign of the net amount is dropped. Whether the posting is an invoice or a credit is
        ' carried by TYPE, not by sign.
        splitData.Fields.Item("NET_AMOUNT").Value = Math.Abs(dataRecord.GoodsValue)
        If _forceTaxValue Then
            ' A forced tax value is passed with its sign dropped, like the net amount.
            splitData.Fields.Item("TAX_AMOUNT").Value = Math.Abs(dataRecord.TaxValue)
        Else
            ' The rate is treated as a percentage. For example, a GoodsValue of -100 at a rate of
            ' 20 gives -2000 / 100 = -20, stored as 20, with a net of 100. No rounding is applied
            ' here.
            splitData.Fields.Item("TAX_AMOUNT").Value = Math.Abs((dataRecord.GoodsValue * vatRate) / 100)
        End If
        splitData.Fields.Item("DATE").Value = dataRecord.TransactionDate
        splitData.Fields.Item("INTERNAL_REF").Value = dataRecord.TransactionReference
        splitData.Fields.Item("DETAILS").Value = dataRecord.SecondReference

    End Sub

    ''' <summary>
    ''' Builds one split per analysis line. Each line's own nominal, tax code, reference and
    ''' narrative replace the record's header values.
    ''' </summary>
    Private Sub CreateSalesInvoiceSplitRecords(ByVal dataRecord As TransactionRecord)

        Dim splitData As SageDataObject250.SplitData

        For Each nominalRecord As NominalAnalysisRecord In dataRecord.NominalAnalysis

            splitData = _transactionPost.Items.Add

            MySage.GetNominalCode(nominalRecord.NominalAccount)
            ' In Visual Basic a Nothing string compares equal to String.Empty, so a missing cost
            ' centre also skips the department lookup.
            If nominalRecord.CostCentre <> String.Empty Then MySage.GetDepartment(nominalRecord.CostCentre)

            'GET THE TAX RATE
            Dim vatRate As Decimal = MySage.GetTaxRate(nominalRecord.TaxCode)

            splitData.Fields.Item("TYPE").Value = _transactionPost.Header("TYPE").Value
            splitData.Fields.Item("NOMINAL_CODE").Value = nominalRecord.NominalAccount.ToUpper
            splitData.Fields.Item("DEPT_NUMBER").Value = If(nominalRecord.CostCentre, String.Empty).ToUpper
            splitData.Fields.Item("TAX_CODE").Value = nominalRecord.TaxCode
            splitData.Fields.Item("NET_AMOUNT").Value = Math.Abs(nominalRecord.GoodsValue)

            If _forceTaxValue Then
                splitData.Fields.Item("TAX_AMOUNT").Value = Math.Abs(nominalRecord.TaxValue)
            Else
                ' Tax is worked out separately for each line. For example, lines of 10.00 and 5.00
                ' at a rate of 17.5 give 1.75 and 0.875, with no rounding here.
                splitData.Fields.Item("TAX_AMOUNT").Value = Math.Abs((nominalRecord.GoodsValue * vatRate) / 100)
            End If

            splitData.Fields.Item("DATE").Value = dataRecord.TransactionDate
            ' Each line's ReferenceNumber and Narrative go to the split. The record's
            ' TransactionReference stays on the header only.
            splitData.Fields.Item("INTERNAL_REF").Value = nominalRecord.ReferenceNumber
            splitData.Fields.Item("DETAILS").Value = nominalRecord.Narrative

        Next

    End Sub

    ''' <summary>
    ''' Construct a SOP_PAY_HEADER_REC record.
    ''' </summary>
    ''' <remarks>The DataRecord URN reference is updated with the created record posting number</remarks>
    Public Sub CreateSalesPaymentReceiptHeaderRecord(ByVal dataRecord As TransactionRecord)

        ' Same pattern as the invoice builder: a new posting object for each record, which the
        ' split builder then fills.
        _transactionPost = MySage.SageApplication.Line50.CreateObject("TransactionPost")

        Select Case dataRecord.TransactionType
            Case TransactionTypeEnum.PurchasePayment
                ' The header TYPE is 4 for PurchasePayment and 24 for SalesReceipt. The split row
                ' copies it.
                _transactionPost.Header("TYPE").Value = CByte(4)
            Case TransactionTypeEnum.SalesReceipt
                _transactionPost.Header("TYPE").Value = CByte(24)
            Case Else
                Throw New Exception(String.Format("Invalid Transaction type id: {0}", dataRecord.TransactionType))
        End Select


        'Customer Account Ref
        Dim account As SageDataObject250.SalesRecord = MySage.GetCustomerAccount(dataRecord.CustomerAccountNumber)
        _transactionPost.Header("CURRENCY").value = account.Fields.Item("CURRENCY").Value
        _transactionPost.Header("ACCOUNT_REF").Value = account.Fields.Item("ACCOUNT_REF").Value
        _transactionPost.Header("DATE").Value = dataRecord.TransactionDate
        _transactionPost.Header("POSTED_DATE").Value = dataRecord.TransactionDate

        _transactionPost.Header("INV_REF").Value = dataRecord.TransactionReference
        _transactionPost.Header("DETAILS").Value = dataRecord.SecondReference

        ' The bank is looked up again before its reference is written, in upper case, as the
        ' header BANK_CODE.
        MySage.GetBank(dataRecord.BankReference)
        _transactionPost.Header("BANK_CODE").Value = dataRecord.BankReference.ToUpper

        ' A payment or receipt always gets exactly one split, built from the record's goods value.
        CreateSalesPaymentReceiptSplitRecord(dataRecord)

        ' Commits the posting and stores the posting number, or throws with the engine's last
        ' error text, as the invoice builder does.
        If _transactionPost.Update = True Then
            dataRecord.ReturnedURN = CType(_transactionPost.PostingNumber, Long)
        Else
            Throw New Exception(String.Format("Receipt / Payment Posting failed for the following reason: {0}", MySage.SageApplication.Line50SDOEngine.LastError.Text))
        End If
    End Sub

    ''' <summary>
    ''' What a load of ... This is needed for the starnge split issue when creating these though...
    ''' </summary>
    Public Sub CreateSalesPaymentReceiptSplitRecord(ByVal dataRecord As TransactionRecord)

        ' Adds the single split row. Its tax code is fixed at 9 rather than taken from the record,
        ' so the record's TaxCode, TaxValue and the ForceTaxValue setting play no part here.
        Dim splitData As SageDataObject250.SplitData = _transactionPost.Items.Add
        Dim vatRate As Decimal = MySage.GetTaxRate(9)
        splitData.Fields.Item("TAX_CODE").Value = CShort(9)

        splitData.Fields.Item("TYPE").Value = _transactionPost.Header("TYPE").Value
        splitData.Fields.Item("NET_AMOUNT").Value = Math.Abs(dataRecord.GoodsValue)
        ' Tax uses the same percentage formula as invoices, with the rate of code 9. For example,
        ' a GoodsValue of -50 at rate r gives Abs(-50 * r / 100).
        splitData.Fields.Item("TAX_AMOUNT").Value = Math.Abs((dataRecord.GoodsValue * vatRate) / 100)

        splitData.Fields.Item("DATE").Value = dataRecord.TransactionDate
        ' The split's INTERNAL_REF is the record number, while TransactionReference goes to the
        ' header INV_REF. No nominal code or details are set on this split.
        splitData.Fields.Item("INTERNAL_REF").Value = dataRecord.RecordNumber
    End Sub

End Class

End Namespace
