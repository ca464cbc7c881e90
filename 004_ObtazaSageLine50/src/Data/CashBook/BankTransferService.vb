' Validates a collection of bank transfer records and posts each one to Sage as two separate bank
' transactions, one against the payment bank and one against the receipt bank.
' ProcessBankTransfers runs ValidateDataCollection first and posts nothing if any record fails.
' Each record is then posted between before and after processing events. A failure on one record
' is stored on that record and logged, and the loop moves on. Errors that escape this handling are
' logged, the Sage application is rolled back and the exception is rethrown.
Imports Obtaza.SageLink.ObjectStore.Cashbook
Namespace Data.CashBook
Public Class BankTransferService
    Inherits SageLink.ServiceManagerBase

    ''' <summary>
    ''' Replaced by a new TransactionPost on every call to ProcessBankSemiTransfer, so it only ever
    ''' holds the most recent half transfer.
    ''' </summary>
    Private _transactionPost As SageDataObject250.TransactionPost
    Public Sub New(ByVal log As Diagnostics.XmlLogWriter)
        MyBase.New(log)
    End Sub

    ''' <summary>
    ''' Checks every record instead of stopping at the first failure. Returns True only when no
    ''' record failed.
    ''' </summary>
    Public Function ValidateDataCollection(ByVal dataRecords As SageLink.Collections.DataRecordCollection) As Boolean
        Try
            Dim hasError As Boolean = False
            ' Do validation
            For Each rec As BankTransferRecord In dataRecords
                ' Clearing first means exceptions from an earlier validation run do not stay on a
                ' record that now passes.
                rec.Exceptions.Clear()
                Try
                    ' Validate Data
                    If rec.PaymentBankReference.Trim = String.Empty Then _
                    Throw New Exception("Payment Bank Reference must be provided for each Inter Account Transfer")
                    If rec.ReceiptBankReference.Trim = String.Empty Then _
                    Throw New Exception("Receipt Bank Reference must be provided for each Inter Account Transfer")
                    ' Check if account exists
                    MySage.GetBank(rec.PaymentBankReference)
                    ' The returned bank objects are discarded. Any exception raised here is caught
                    ' below and marks the record as failed.
                    MySage.GetBank(rec.ReceiptBankReference)
                    ' Zero and negative values are rejected here.
                    If rec.TransferValue <= 0.0D Then Throw New Exception("Transfer value must be grater than zero!")
                Catch ex As Exception
                    hasError = True
                    ' For example, a TransferValue of 1234.5 is shown as "1,234.50" by the N2
                    ' format, with separators that depend on the current culture.
                    Dim message As String = "Bank Transfer, Payment Bank Ref: {0}, Receipt Bank Ref: {1}, Value: {2}, Error: {3}"
                    message = String.Format(message, _
                    rec.PaymentBankReference, _
                    rec.ReceiptBankReference, _
                    rec.TransferValue.ToString("N2"), _
                    ex.Message)
                    rec.Exceptions.Add(New Exception(message, ex))
                End Try
            Next
            Return Not hasError
        Catch ex As Exception
            ' This is a serious error which should be considered as a bug in the program!
            Throw New Exception(String.Format("Data Validation failed due to an unexpected error: {0}", ex.Message))
        End Try
    End Function


    Public Function ProcessBankTransfers(ByVal dataRecords As SageLink.Collections.DataRecordCollection) As Boolean

        Try
            ' When validation fails, nothing is posted and the details stay in each record's
            ' Exceptions.
            If ValidateDataCollection(dataRecords) = False Then Return False ' Data validation failed...! 

            For Each rec As BankTransferRecord In dataRecords
                RaiseBeforeDataProcessingEvent(New SageLink.BeforeDataProcessingEventArgs(rec))
                Try
                    ' Main Block
                    ProcessBankTransfer(rec)
                Catch ex As Exception
                    ' A failure on one record does not stop the others from posting. The method's
                    ' result then comes from dataRecords.HasErrors.
                    rec.Exceptions.Add(ex)
                    WriteLog(rec, ex.Message, EventLogEntryType.Error)
                Finally
                    ' Runs in Finally so that every Before event is paired with an After event,
                    ' even when posting throws.
                    RaiseAfterDataProcessingEvent(New SageLink.AfterDataProcessingEventArgs(rec))
                End Try
            Next

            Return Not dataRecords.HasErrors
        Catch ex As Exception
            WriteLog(String.Format("Critical Error: {0}", ex.Message), EventLogEntryType.Error)
            ' Rollback happens only for errors that escape the per-record handling.
            MySage.SageApplication.Rollback()
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' These are two independent Update calls. If the second one throws, the exception reaches the
    ''' caller after the first has already been posted.
    ''' </summary>
    Public Sub ProcessBankTransfer(ByVal dataRecord As BankTransferRecord)
        ' Remove money from the statement bank account
        ProcessBankSemiTransfer(dataRecord, CType(16, SageDataObject250.TransType))
        ' Put money into the applied bank account
        ProcessBankSemiTransfer(dataRecord, CType(15, SageDataObject250.TransType))
    End Sub

    Public Sub ProcessBankSemiTransfer(ByVal dataRecord As BankTransferRecord, ByVal type As SageDataObject250.TransType)
        ' Move money from the statement bank account to the applied bank account
        _transactionPost = MySage.SageApplication.Line50.CreateObject("TransactionPost")
        Dim sageCurrency As Object
        ' Type 16 selects the payment bank, and any other type selects the receipt bank.
        If type = CType(16, SageDataObject250.TransType) Then
            MySage.GetBank(dataRecord.PaymentBankReference)
            _transactionPost.Header("BANK_CODE").Value = dataRecord.PaymentBankReference
            ' The currency is taken from the chosen bank's record, so the posting uses that bank's
            ' currency.
            sageCurrency = MySage.GetBank(dataRecord.PaymentBankReference).Fields("CURRENCY")
        Else
            MySage.GetBank(dataRecord.ReceiptBankReference)
            _transactionPost.Header("BANK_CODE").Value = dataRecord.ReceiptBankReference
            sageCurrency = MySage.GetBank(dataRecord.ReceiptBankReference).Fields("CURRENCY")
        End If

        _transactionPost.Header("DATE").Value = dataRecord.TransferDate
        _transactionPost.Header("POSTED_DATE").Value = dataRecord.TransferDate
        _transactionPost.Header("TYPE").Value = Convert.ToByte(type)
        _transactionPost.Header("DETAILS").Value = dataRecord.SecondReference
        _transactionPost.Header("INV_REF").Value = dataRecord.TransactionReference
        _transactionPost.Header("CURRENCY").Value = sageCurrency

        ' A single split copies the header's type, date and details, uses the bank code as its
        ' nominal code, and carries the full transfer value as net with zero tax.
        Dim split As SageDataObject250.SplitData = _transactionPost.Items.Add()
        split.Fields("TYPE").Value = _transactionPost.Header("TYPE").Value
        split.Fields("NOMINAL_CODE").Value = _transactionPost.Header("BANK_CODE").Value.ToString
        split.Fields("TAX_CODE").Value = Convert.ToInt16(9)
        split.Fields("NET_AMOUNT").Value = dataRecord.TransferValue
        split.Fields("TAX_AMOUNT").Value = 0.0D

        split.Fields("DATE").Value = Convert.ToDateTime(_transactionPost.Header("DATE").Value)
        split.Fields("DETAILS").Value = _transactionPost.Header("DETAILS").Value.ToString

        ' A False result from Update is turned into an exception, so ProcessBankTransfers records
        ' it against the record.
        If _transactionPost.Update() = False Then Throw New Exception("Transaction Post Failed!")
    End Sub
 
End Class

End Namespace
