' Validates and posts bank payments and receipts into the nominal ledger through the Sage data
' objects. ImportTransactions runs ValidateDataCollection over the whole batch and posts nothing
' unless every record passes. It then posts each record through CreateBankPaymentReceipt, which
' fills a TransactionPost header. CreateBankPaymentReceiptSplitRecord then adds the nominal lines
' to that same object, which is held in the _transactionPost field. Per-record failures are stored
' on the record rather than stopping the batch.
Imports System.Linq
Imports Obtaza.SageLink.ObjectStore
Imports Obtaza.SageLink.ObjectStore.NominalLedger
Imports Obtaza.SageLink.Exceptions
Imports Obtaza.SageLink.Collections
Imports Obtaza.Diagnostics

Namespace Data.NominalLedger
Public Class TransactionService
    Inherits Obtaza.SageLink.ServiceManagerBase

    Private _transactionPost As SageDataObject250.TransactionPost

    Public Sub New(ByVal log As XmlLogWriter)
        MyBase.New(log)
    End Sub

    ''' <summary>
    ''' Checks every record and carries on after a failure, so one call reports all bad records.
    ''' Each record's Exceptions list is cleared first, so repeated validation does not pile up old
    ''' errors. For three records where only the second has a zero-value nominal line, only the
    ''' second gets an exception and the result is False.
    ''' </summary>
    Public Function ValidateDataCollection(ByVal dataRecords As Obtaza.SageLink.Collections.DataRecordCollection) As Boolean

        Try

            Dim hasError As Boolean = False

            For Each dataRecord As TransactionRecord In dataRecords

                dataRecord.Exceptions.Clear()

                ' The lookup results are discarded; the calls are made so that any exception they
                ' raise marks this record invalid through the Catch below.
                Try

                    ' 1. Validate BankAccountRef
                    MySage.GetBank(dataRecord.BankReference)

                    ' 2. Validate Transaction type
                    Select Case dataRecord.TransactionType
                        Case Obtaza.SageLink.TransactionTypeEnum.BankPayment, _
                            Obtaza.SageLink.TransactionTypeEnum.BankReceipt
                            ' 3. Make sure that all Nominal items have a value and the Nominal codes exist
                            For Each nomnial As NominalPaymentReceiptAnalysisRecord In dataRecord.NominalAnalysis
                                ' Only exactly zero is rejected; negative amounts pass this check
                                ' and are posted as given.
                                If nomnial.GrossValue = 0 Then
                                    Throw New Exception("Amount must be provided for each nominal item!")
                                End If
                                MySage.GetNominalCode(nomnial.NominalAccount)
                            Next
                        Case Else
                            Throw New Exception(String.Format("Invalid Transaction type id: {0}", dataRecord.TransactionType))
                    End Select

                Catch ex As Exception

                    hasError = True
                    ' The original exception is kept as the inner exception so its detail is not
                    ' lost, while the message names the record by type, bank reference and cheque
                    ' number.
                    Dim message As String = "Type: {0}, A/C Ref: {1}, Reference: {2}, Error: {3}"
                    message = String.Format(message, dataRecord.TransactionType.ToString, dataRecord.BankReference, dataRecord.ChequeNumber, ex.Message)
                    dataRecord.Exceptions.Add(New Exception(message, ex))

                End Try

            Next

            Return Not hasError

        Catch ex As Exception

            Throw New Exception(String.Format("Data Validation failed due to an unexpected error: {0}", ex.Message))

        End Try

    End Function

    ''' <summary>
    ''' Returns False before posting anything when validation fails. After that, a record whose
    ''' posting fails gets the exception added and logged, the after event still fires from Finally,
    ''' and the loop moves on to the next record.
    ''' </summary>
    Public Function ImportTransactions(ByVal dataRecords As Obtaza.SageLink.Collections.DataRecordCollection) As Boolean

        Try

            ' 1. Validate all records
            If Not ValidateDataCollection(dataRecords) Then
                Return False
            End If

            ' 2. All records are valid, now create Sage records

            For Each dataRecord As TransactionRecord In dataRecords

                RaiseBeforeDataProcessingEvent(New Obtaza.SageLink.BeforeDataProcessingEventArgs(dataRecord))

                Try
                    Select Case dataRecord.TransactionType
                        Case Obtaza.SageLink.TransactionTypeEnum.BankPayment, _
                            Obtaza.SageLink.TransactionTypeEnum.BankReceipt

                            CreateBankPaymentReceipt(dataRecord)

                        Case Else
                            Throw New Exception(String.Format("Invalid Transaction type id: {0}", dataRecord.TransactionType))
                    End Select

                Catch ex As Exception

                    dataRecord.Exceptions.Add(ex)
                    WriteLog(dataRecord, ex.Message, EventLogEntryType.Error)

                Finally

                    RaiseAfterDataProcessingEvent(New Obtaza.SageLink.AfterDataProcessingEventArgs(dataRecord))

                End Try

            Next

            Return Not dataRecords.HasErrors

        Catch ex As Exception

            ' Only errors outside the per-record handling reach here; they are logged and rethrown
            ' to the caller.
            WriteLog(String.Format("Critical Error: {0}", ex.Message), EventLogEntryType.Error)
            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' Maps BankReceipt to header TYPE 11 and BankPayment to 12, fills the header from the record,
    ''' adds the split lines, then commits with Update. On success the posting number is written
    ''' back to ReturnedURN; on failure the exception message carries the engine's last error text.
    ''' </summary>
    Public Sub CreateBankPaymentReceipt(ByVal dataRecord As Obtaza.SageLink.ObjectStore.NominalLedger.TransactionRecord)

        _transactionPost = CType(MySage.SageApplication.Line50.CreateObject("TransactionPost"), SageDataObject250.TransactionPost)

        If dataRecord.TransactionType = Obtaza.SageLink.TransactionTypeEnum.BankReceipt Then
            _transactionPost.Header("TYPE").Value = CByte(11)
        ElseIf dataRecord.TransactionType = Obtaza.SageLink.TransactionTypeEnum.BankPayment Then
            _transactionPost.Header("TYPE").Value = CByte(12)
        Else
            Throw New Exception(String.Format("Invalid Transaction type id: {0}", dataRecord.TransactionType))
        End If

        ' Check bank account
        MySage.GetBank(dataRecord.BankReference)
        ' Stamp account from screen
        _transactionPost.Header("ACCOUNT_REF").Value = dataRecord.BankReference.ToUpper
        ' Date the transaction occurred
        _transactionPost.Header("DATE").Value = dataRecord.TransactionDate.Date
        ' Date the transaction should be posted
        _transactionPost.Header("POSTED_DATE").Value = DateTime.Today.Date
        _transactionPost.Header("DETAILS").Value = dataRecord.SecondReference
        _transactionPost.Header("INV_REF").Value = dataRecord.ChequeNumber


        _transactionPost.Header("BANK_CODE").Value = dataRecord.BankReference.ToUpper

        ' Must run after TYPE and DATE are set, because each split line copies those two header
        ' values.
        CreateBankPaymentReceiptSplitRecord(dataRecord)

        ' Commit the change to SDO(data commit)
        If _transactionPost.Update Then
            dataRecord.ReturnedURN = _transactionPost.PostingNumber
        Else
            Throw New Exception(String.Format("Nominal Bank Payment/Receipt Posting failed for the following reason: {0}", MySage.SageApplication.Line50SDOEngine.LastError.Text))
        End If

    End Sub

    ''' <summary>
    ''' Adds one split line per nominal analysis line to the current _transactionPost, so
    ''' CreateBankPaymentReceipt must have created the object and set its header first. The gross
    ''' value is written as the net amount with zero tax, so a gross value of 120 is posted as net
    ''' 120, tax 0.
    ''' </summary>
    Public Sub CreateBankPaymentReceiptSplitRecord(ByVal dataRecord As Obtaza.SageLink.ObjectStore.NominalLedger.TransactionRecord)

        For Each nominalLine As NominalPaymentReceiptAnalysisRecord In dataRecord.NominalAnalysis

            Dim splitrecord As SageDataObject250.SplitData

            splitrecord = _transactionPost.Items.Add

            MySage.GetNominalCode(nominalLine.NominalAccount)

            ' The department lookup runs only when the cost centre is not blank after trimming; a
            ' blank cost centre skips it.
            If nominalLine.CostCentre.Trim <> String.Empty Then
                MySage.GetDepartment(nominalLine.CostCentre)
            End If

            splitrecord.Fields.Item("TYPE").Value = _transactionPost.Header("TYPE").Value
            splitrecord.Fields.Item("NOMINAL_CODE").Value = nominalLine.NominalAccount.ToUpper
            splitrecord.Fields.Item("DEPT_NUMBER").Value = nominalLine.CostCentre.ToUpper
            splitrecord.Fields.Item("TAX_CODE").Value = Convert.ToInt16(9)
            splitrecord.Fields.Item("NET_AMOUNT").Value = nominalLine.GrossValue
            splitrecord.Fields.Item("TAX_AMOUNT").Value = 0.0
            splitrecord.Fields.Item("DATE").Value = _transactionPost.Header("DATE").Value
            splitrecord.Fields.Item("DETAILS").Value = nominalLine.Narrative

        Next

    End Sub

End Class
End Namespace
