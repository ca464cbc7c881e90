Option Explicit On

Imports SDO = SageDataObject220
Imports Obtaza.SageLink
Imports Obtaza.SageLink.Exceptions
Imports Obtaza.SageLink.Warnings
Imports Obtaza.SageLink.ObjectStore.NominalLedger
Imports Obtaza.SageLink.Collections

Namespace Data.NominalLedger
	Public Class TransactionService
		Inherits ServiceManagerBase

#Region " Member Variables "
		''' <summary>
		''' Posting for the current record. It is replaced on every CreateBankPaymentReceipt call,
		''' and the split method expects it to already hold TYPE and DATE.
		''' </summary>
		Private _transactionPost As SDO.TransactionPost
#End Region

#Region " Methods "

		Public Sub New(ByVal log As Obtaza.Diagnostics.XmlLogWriter)
			MyBase.New(log)

		End Sub

		''' <summary>
		''' Checks every record rather than stopping at the first failure. Each record's Exceptions
		''' list is cleared, and any lookup error, zero amount or unsupported type is wrapped with
		''' the record's type, bank reference and cheque number. A record with no analysis lines
		''' passes.
		''' </summary>
		Public Function ValidateDataCollection(ByVal dataRecords As DataRecordCollection) As Boolean
			Try
				Dim hasError As Boolean = False
				For Each record As TransactionRecord In dataRecords
					record.Exceptions.Clear()
					Dim message As String = String.Empty

					Try
						'verify bank exists
						MySage.GetBank(record.BankReference)

						'verify all the nominal codes exist
						Select Case record.TransactionType
							Case TransactionTypeEnum.BankPayment, TransactionTypeEnum.BankReceipt
								For Each anal As NominalPaymentReceiptAnalysisRecord In record.NominalAnalysis
									' A zero amount is rejected before the nominal lookup, so a
									' line worth 0 with an unknown account reports only the amount
									' error.
									If anal.GrossValue = 0 Then
										Throw New Exception("Amount must be provided for each nominal item!")
									Else
										'verify Nominal Code exists
										MySage.GetNominalCode(anal.NominalAccount)
									End If
								Next
							Case Else
								' Do Not Import - Invalid Transaction type
								Throw New System.Exception(String.Format("Invalid Transaction type id: {0}", record.TransactionType))
						End Select
					Catch ex As Exception
						hasError = True
						message = String.Format("Type: {0}, A/C Ref: {1}, Reference: {2}, Error: {3}", record.TransactionType.ToString(), record.BankReference, record.ChequeNumber, ex.Message)
						record.Exceptions.Add(New Exception(message, ex))
					End Try
				Next
				Return Not hasError

			Catch ex As Exception
				Throw New System.Exception(String.Format("Data Validation failed due to an unexpected error: {0}", ex.Message))
			End Try
		End Function

		''' <summary>
		''' When validation fails, returns False and posts nothing. Otherwise each record is posted
		''' on its own: a failure is stored on that record and logged, the after-processing event is
		''' always raised, and the loop moves on to the next record.
		''' </summary>
		Public Function ImportTransactions(ByVal dataRecords As DataRecordCollection) As Boolean
			Try
				If (Not ValidateDataCollection(dataRecords)) Then
					'exit if data failed validation
					Return False
				End If

				For Each dataRecord As TransactionRecord In dataRecords
					RaiseBeforeDataProcessingEvent(New BeforeDataProcessingEventArgs(dataRecord))

					Try
						Select Case dataRecord.TransactionType
							Case TransactionTypeEnum.BankPayment, TransactionTypeEnum.BankReceipt
								CreateBankPaymentReceipt(dataRecord)
							Case Else
								' Do Not Import - Invalid Transaction type
								Throw New System.Exception(String.Format("Invalid Transaction type id: {0}", dataRecord.TransactionType))
						End Select
					Catch exc As Exception
						dataRecord.Exceptions.Add(exc)
						WriteLog(dataRecord, exc.Message, EventLogEntryType.Error)
					Finally
						RaiseAfterDataProcessingEvent(New AfterDataProcessingEventArgs(dataRecord))
					End Try
				Next
				Return Not dataRecords.HasErrors

			Catch ex As Exception
				WriteLog(String.Format("Critical Error: {0}", ex.Message), EventLogEntryType.Error)
				Throw ex
			End Try
		End Function

		Public Sub CreateBankPaymentReceipt(ByVal dataRecord As TransactionRecord)
			' Creates a fresh posting object per record, so splits from an earlier record never
			' carry into this one.
			_transactionPost = CType(MySage.SageApplication.Line50.CreateObject("TransactionPost"), SDO.TransactionPost)

			Select Case dataRecord.TransactionType
				Case TransactionTypeEnum.BankPayment
					_transactionPost.Header("TYPE").Value = CByte(12)

				Case TransactionTypeEnum.BankReceipt
					_transactionPost.Header("TYPE").Value = CByte(11)

				Case Else
					Throw New Exception(String.Format("Invalid Transaction type id: {0}", dataRecord.TransactionType))
			End Select

			MySage.GetBank(dataRecord.BankReference)

			_transactionPost.Header("ACCOUNT_REF").Value = dataRecord.BankReference.ToUpper()
			_transactionPost.Header("DATE").Value = dataRecord.TransactionDate.Date
			' POSTED_DATE is the day of the import, while DATE is the record's transaction date
			' with the time removed.
			_transactionPost.Header("POSTED_DATE").Value = System.DateTime.Today.Date
			_transactionPost.Header("DETAILS").Value = dataRecord.SecondReference  'description
			_transactionPost.Header("INV_REF").Value = dataRecord.ChequeNumber    'reference
			_transactionPost.Header("BANK_CODE").Value = dataRecord.BankReference.ToUpper()

			' Create Nominal Payment/Receipt Analysis Entries
			CreateBankPaymentReceiptSplitRecord(dataRecord)

			' Update commits the header and all splits together. On success, PostingNumber becomes
			' the record's ReturnedURN; on failure, the engine's LastError text goes into the
			' thrown exception.
			If _transactionPost.Update() Then
				'set return urn
				dataRecord.ReturnedURN = CType(_transactionPost.PostingNumber, Long)
			Else
				'getting here means an error occurred whilst attempting to create the bank payment/receipt
				Throw New System.Exception(String.Format("Nominal Bank Payment/Receipt Posting failed for the following reason: {0}", MySage.SageApplication.Line50SDOEngine.LastError.Text))
			End If
		End Sub

		''' <summary>
		''' Adds one split per analysis line, copying TYPE and DATE from the header. The nominal
		''' code, and the department when one is given, are looked up first, so an unknown value
		''' throws before that split's fields are set.
		''' </summary>
		Public Sub CreateBankPaymentReceiptSplitRecord(ByVal dataRecord As TransactionRecord)
			Dim oSplit As SDO.SplitData

			For Each oAnalysis As NominalPaymentReceiptAnalysisRecord In dataRecord.NominalAnalysis
				oSplit = _transactionPost.Items.Add()

				MySage.GetNominalCode(oAnalysis.NominalAccount)

				If oAnalysis.CostCentre.Trim() <> String.Empty Then
					MySage.GetDepartment(oAnalysis.CostCentre)
				End If

				oSplit.Fields("TYPE").Value = _transactionPost.Header("TYPE").Value
				oSplit.Fields("NOMINAL_CODE").Value = oAnalysis.NominalAccount.ToUpper()
				oSplit.Fields("DEPT_NUMBER").Value = oAnalysis.CostCentre.ToUpper()
				oSplit.Fields("TAX_CODE").Value = MySage.Constants.TaxCode.NotApplicable 'NPL
				' The gross value is posted as net with zero tax. For example, a line of 100.00
				' posts 100.00 net and 0 tax.
				oSplit.Fields("NET_AMOUNT").Value = oAnalysis.GrossValue
				' 0 For 'NPL'
				oSplit.Fields("TAX_AMOUNT").Value = 0.0
				oSplit.Fields("DATE").Value = _transactionPost.Header("DATE").Value
				oSplit.Fields("DETAILS").Value = oAnalysis.Narrative
			Next
		End Sub
#End Region

	End Class
End Namespace
