' Allocates existing Sage transactions against each other, one AllocationRecord at a time. The
' public Allocate raises the before and after processing events around each record, stores any
' failure on that record and continues with the next. The private overload makes the SDO
' AllocatePayment call.
Option Strict On
Option Explicit On

Imports SageDataObject220

Imports Obtaza.SageLink.Exceptions
Imports Obtaza.SageLink.ObjectStore.PurchaseLedger
Imports Obtaza.SageLink.Collections
Imports Obtaza.SageLink
Imports Obtaza.Diagnostics
Imports Obtaza.SageLink.Warnings


Namespace Data.PurchaseLedger
	Public Class AllocationService
		Inherits ServiceManagerBase

		Public Sub New(ByVal log As XmlLogWriter)
			MyBase.New(log)

		End Sub

		Public Function Allocate(ByVal dataRecords As DataRecordCollection) As Boolean
			Try
				For Each record As AllocationRecord In dataRecords

					RaiseBeforeDataProcessingEvent(New BeforeDataProcessingEventArgs(record))

					Try
						Allocate(record)

					Catch ex As Exception
						record.Exceptions.Add(ex)
						WriteLog(record, ex.Message, EventLogEntryType.Error)

					Finally
						RaiseAfterDataProcessingEvent(New AfterDataProcessingEventArgs(record))
					End Try
				Next
				Return Not dataRecords.HasErrors
			Catch exc As Exception
				WriteLog(String.Format("Critical Error: {0}", exc.Message), EventLogEntryType.Error)
				Throw exc
			End Try
		End Function

		Private Sub Allocate(ByVal allocationRecord As AllocationRecord)
			Dim transactionPost As TransactionPost
			Dim pResult As Boolean

			transactionPost = DirectCast(MySage.SageApplication.Line50.CreateObject("TransactionPost"), TransactionPost)

			' The URNs are narrowed with CInt, so a value outside the Integer range throws and is
			' recorded against the record, just as a False result is.
			pResult = transactionPost.AllocatePayment(CInt(allocationRecord.DebitURN), CInt(allocationRecord.CreditURN), Convert.ToDouble(allocationRecord.AllocationAmount), allocationRecord.AllocationDate)
			If (Not pResult) Then
				Throw New Exception("Allocation failed, method: 'AllocatePayment' returned False!")
			End If
		End Sub

	End Class
End Namespace
