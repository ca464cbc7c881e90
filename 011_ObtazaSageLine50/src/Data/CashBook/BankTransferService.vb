' Validates and posts inter-account bank transfers to Sage through the SageDataObject220 library.
' ProcessBankTransfers first runs ValidateDataCollection over the whole collection. It posts
' nothing unless every record passes. It then posts each record through ProcessBankTransfer and
' raises before and after events around it. ProcessBankTransfer splits a transfer into two
' single-split TransactionPost objects built by ProcessBankSemiTransfer: one against the payment
' bank and one against the receipt bank. Failures are attached to each record's Exceptions list,
' and the overall result is read back from the collection's HasErrors.
Imports SDO = SageDataObject220

Imports Obtaza.SageLink.Collections
Imports Obtaza.SageLink.ObjectStore
Imports Obtaza.SageLink.ObjectStore.Cashbook
Imports Obtaza.Diagnostics

Namespace Data.CashBook
''' <summary>
''' Service class that provides Bank Transfer functionality.
''' </summary>
''' <remarks></remarks>
Public Class BankTransferService
    Inherits SageLink.ServiceManagerBase


#Region " Member Variables "
    ''' <summary>
    ''' Holds the TransactionPost of the latest semi-transfer; each ProcessBankSemiTransfer call
    ''' replaces it with a new object, so no field values carry over from one post to the next.
    ''' </summary>
    Private _transactionPost As SDO.TransactionPost
#End Region


#Region " Constructors & Destructor "
    ''' <summary>
    ''' Constructor used to create an instance of BankTransferService. 
    ''' </summary>
    ''' <param name="log">a reference to XmlLogWriter instance.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal log As XmlLogWriter)
        MyBase.New(log)
    End Sub
#End Region


#Region " Functional Logic "
    ''' <summary>
    ''' Returns True if data records are valid otherwise False.
    ''' </summary>
    ''' <param name="dataRecords">List of data records.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ValidateDataCollection(ByVal dataRecords As DataRecordCollection) As Boolean
        Try
            ' Every record is checked even after one fails, so all records get their errors in one
            ' pass; this flag turns the result False if any record failed.
            Dim _hasErrorOccured As Boolean = False

            For Each _bankTransfer As BankTransferRecord In dataRecords
                ' Clearing first means a record validated again carries only the errors of this
                ' run.
                _bankTransfer.Exceptions.Clear()

                ' Any exception in these checks lands in the catch below and marks only this
                ' record. That includes a null reference from Trim on a missing reference, or a
                ' failure thrown by either GetBank lookup, whose results are otherwise discarded.
                Try
                    'Payment Bank ref
                    If (_bankTransfer.PaymentBankReference.Trim = String.Empty) Then _
                        Throw New Exception("Payment Bank Reference must be provided for each Inter Account Transfer")

                    'Receipt Bank ref
                    If (_bankTransfer.ReceiptBankReference.Trim = String.Empty) Then _
                        Throw New Exception("Receipt Bank Reference must be provided for each Inter Account Transfer")

                    'Get the Payment bank details from Sage
                    MySage.GetBank(_bankTransfer.PaymentBankReference)

                    'Get the Receipt bank details from Sage
                    MySage.GetBank(_bankTransfer.ReceiptBankReference)

                    'Transfer Value
                    If (_bankTransfer.TransferValue <= 0) Then Throw New Exception("Transfer value must be grater than zero!")

                Catch ex As Exception
                    _hasErrorOccured = True
                    Dim _error As String = "Bank Transfer, Payment Bank Ref: {0}, Receipt Bank Ref: {1}, Value: {2}, Error: {3}"

                    ' The message names both references and the value formatted to two decimals,
                    ' e.g. 1234.5 shows as 1,234.50 under an English culture; the original
                    ' exception is kept as the inner exception.
                    _error = String.Format(_error, _bankTransfer.PaymentBankReference, _bankTransfer.ReceiptBankReference, _bankTransfer.TransferValue.ToString("N2"), ex.Message)

                    _bankTransfer.Exceptions.Add(New Exception(_error, ex))
                End Try
            Next

            Return (Not _hasErrorOccured)

        Catch ex As Exception
            ' Only failures outside the per-record checks reach here, and just the original
            ' message is carried into the new exception.
            Throw New Exception(String.Format("Data Validation failed due to an unexpected error: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Returns True if all data records processed successfully. 
    ''' </summary>
    ''' <param name="dataRecords">Collection of data records.</param>
    ''' <returns>True if success otherwise False</returns>
    ''' <remarks></remarks>
    Public Function ProcessBankTransfers(ByVal dataRecords As DataRecordCollection) As Boolean

        Try
            ' Validation covers the whole collection before any post, so one invalid record stops
            ' every record from posting and no processing events are raised.
            If (ValidateDataCollection(dataRecords) = False) Then Return False

            For Each _bankTransfer As BankTransferRecord In dataRecords
                RaiseBeforeDataProcessingEvent(New SageLink.BeforeDataProcessingEventArgs(_bankTransfer))

                Try
                    ' A failure in one transfer is recorded on that record, and the loop moves on
                    ' to the next one.
                    ProcessBankTransfer(_bankTransfer)
                Catch ex As Exception
                    _bankTransfer.Exceptions.Add(ex)

                    WriteLog(_bankTransfer, ex.Message, EventLogEntryType.Error)
                Finally
                    ' The after event is raised whether the post succeeded or failed.
                    RaiseAfterDataProcessingEvent(New SageLink.AfterDataProcessingEventArgs(_bankTransfer))

                End Try
            Next

            ' The outcome comes from the collection rather than a local flag, so it reflects the
            ' exceptions added to records in the loop above.
            Return (Not dataRecords.HasErrors())

        Catch ex As Exception
            WriteLog(String.Format("Critical Error: {0}", ex.Message), EventLogEntryType.Error)

            ' A critical error is rolled back through the Sage application before the exception is
            ' rethrown to the caller.
            MySage.SageApplication.Rollback()

            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' This method processes semi transfers on cashbook.
    ''' </summary>
    ''' <param name="dataRecord">Instance of BankTransferRecord</param>
    ''' <remarks></remarks>
    Public Sub ProcessBankTransfer(ByVal dataRecord As BankTransferRecord)

        ' The payment bank side is posted first with type 16, then the receipt bank side with type
        ' 15, both for the full transfer value; if the second post throws, this method leaves the
        ' first in place.
        Me.ProcessBankSemiTransfer(dataRecord, CType(16, SDO.TransType))
        Me.ProcessBankSemiTransfer(dataRecord, CType(15, SDO.TransType))

    End Sub

    ''' <summary>
    ''' Builds and posts one side of a transfer: the type picks which bank fills BANK_CODE, and the
    ''' header values are then copied into a single split so that split and header agree.
    ''' </summary>
    Public Sub ProcessBankSemiTransfer(ByVal dataRecord As BankTransferRecord, ByVal type As SDO.TransType)

        'Setup Sage Object
        _transactionPost = DirectCast(MySage.SageApplication.Line50.CreateObject("TransactionPost"), SDO.TransactionPost)

        Dim _splitData As SDO.SplitData

        ' Type 16 selects the payment bank; any other type, 15 included, selects the receipt bank.
        If (type = CType(16, SDO.TransType)) Then
            ' Set Bank  Code
            MySage.GetBank(dataRecord.PaymentBankReference)
            _transactionPost.Header("BANK_CODE").Value = dataRecord.PaymentBankReference
        Else
            MySage.GetBank(dataRecord.ReceiptBankReference)
            _transactionPost.Header("BANK_CODE").Value = dataRecord.ReceiptBankReference
        End If

        'Universal
        _transactionPost.Header("DATE").Value = dataRecord.TransferDate
        _transactionPost.Header("POSTED_DATE").Value = dataRecord.TransferDate
        ' TYPE is stored as a byte, so the enum value is narrowed with Convert.ToByte, which
        ' throws for values above 255.
        _transactionPost.Header("TYPE").Value = Convert.ToByte(type)
        _transactionPost.Header("DETAILS").Value = dataRecord.SecondReference
        _transactionPost.Header("INV_REF").Value = dataRecord.TransactionReference

        ' Add SplitData Instance to Transaction
        _splitData = _transactionPost.Items.Add

        _splitData.Fields("TYPE").Value = _transactionPost.Header("TYPE").Value
        ' The split's nominal code is the bank reference itself, read back from the header.
        _splitData.Fields("NOMINAL_CODE").Value = _transactionPost.Header("BANK_CODE").Value.ToString
        _splitData.Fields("TAX_CODE").Value = MySage.Constants.TaxCode.NotApplicable
        _splitData.Fields("NET_AMOUNT").Value = dataRecord.TransferValue
        ' With no applicable tax code and zero tax, the net amount carries the whole transfer
        ' value.
        _splitData.Fields("TAX_AMOUNT").Value = 0D

        ' DATE is read back from the header, so the split and the header carry the same date.
        _splitData.Fields("DATE").Value = Convert.ToDateTime(_transactionPost.Header("DATE").Value)
        _splitData.Fields("DETAILS").Value = _transactionPost.Header("DETAILS").Value.ToString

        ' Update Post
        If (_transactionPost.Update = False) Then Throw New Exception("Transaction Post Failed!")

    End Sub
#End Region
End Class

End Namespace
