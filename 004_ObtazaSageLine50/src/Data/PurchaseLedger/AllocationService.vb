' Allocates existing Sage transactions against each other, one AllocationRecord at a time, through
' TransactionPost.AllocatePayment. The public Allocate loops the batch, raising before and after
' events around each record and storing any failure on that record. The private overload does the
' single allocation.
Imports Obtaza.Diagnostics
Imports Obtaza.SageLink.Collections
Imports Obtaza.SageLink.Exceptions
Imports Obtaza.SageLink.ObjectStore
Imports Obtaza.SageLine50.Data
Imports Obtaza.SageLink.ObjectStore.PurchaseLedger

Namespace Data.PurchaseLedger

Public Class AllocationService
    Inherits SageLink.ServiceManagerBase

    Public Sub New(ByVal log As XmlLogWriter)
        MyBase.New(log)
    End Sub

#Region "Public Function"

    Public Function Allocate(ByVal dataRecords As DataRecordCollection) As Boolean

        Try

            For Each dataRecord As AllocationRecord In dataRecords

                RaiseBeforeDataProcessingEvent(New Obtaza.SageLink.BeforeDataProcessingEventArgs(dataRecord))

                Try

                    ' This call resolves to the private overload taking an AllocationRecord; its
                    ' exception is caught here so the loop continues with the next record.
                    Allocate(dataRecord)
                Catch ex As System.Exception
                    dataRecord.Exceptions.Add(ex)
                    WriteLog(dataRecord, ex.Message, EventLogEntryType.Error)

                Finally

                    RaiseAfterDataProcessingEvent(New Obtaza.SageLink.AfterDataProcessingEventArgs(dataRecord))

                End Try


            Next

            Return Not dataRecords.HasErrors

        Catch ex As System.Exception

            WriteLog(String.Format("Critical Error: {0}", ex.Message), EventLogEntryType.Error)
            Throw ex

        End Try

    End Function

#End Region
#Region "Private Function"

    ''' <summary>
    ''' Creates a fresh TransactionPost per record and passes the debit and credit URNs as Integer,
    ''' the amount as Double and the allocation date. A False result is turned into an exception for
    ''' the caller to record.
    ''' </summary>
    Private Sub Allocate(ByVal allocationRecord As AllocationRecord)
        
        'Create a transaction object with the Sage object model .NET interface
        Dim transactionPost As SageDataObject250.TransactionPost
        transactionPost = CType(MySage.SageApplication.Line50.CreateObject("TransactionPost"), _
                                SageDataObject250.TransactionPost)

        If Not transactionPost.AllocatePayment(CType(allocationRecord.DebitURN, Integer), CType(allocationRecord.CreditURN, _
                                                                  Integer), Convert.ToDouble(allocationRecord.AllocationAmount), _
                                                           allocationRecord.AllocationDate) Then

            Throw New Exception("Allocation failed, method: 'AllocatePayment' returned False!")

        End If

    End Sub

#End Region

End Class
End Namespace
