' Imports supplier accounts into the Sage purchase ledger, creating missing accounts and
' optionally overwriting existing ones. For each record, ImportAccounts chooses between creating,
' editing and reporting a duplicate, based on EditAccountIfExists and IgnoreDuplicateAccount. Both
' the create and edit paths end in EditAccount, which writes the details and commits. Failures are
' stored on the record and logged, and the after-processing event is raised for every record.
Option Strict On
Option Explicit On

Imports SDO = SageDataObject220

Imports Obtaza.SageLink.Exceptions
Imports Obtaza.SageLink.ObjectStore.PurchaseLedger
Imports Obtaza.SageLink.Collections
Imports Obtaza.SageLink
Imports Obtaza.Diagnostics
Imports Obtaza.SageLink.Warnings

Namespace Data.PurchaseLedger
	Public Class SupplierAccountService
		Inherits ServiceManagerBase

#Region " Fields "

		''' <summary>
		''' When an existing account is not edited, True records a warning on the record instead of
		''' an exception.
		''' </summary>
		Private _ignoreDuplicateAccount As Boolean
		''' <summary>
		''' When True, an existing account's details are overwritten instead of the account being
		''' treated as a duplicate.
		''' </summary>
		Private _editAccountIfExists As Boolean
		Private _userAccountReferenceAsShortName As Boolean

#End Region

#Region " Public Properties "

		Public Property IgnoreDuplicateAccount() As Boolean
			Get
				Return _ignoreDuplicateAccount
			End Get
			Set(ByVal value As Boolean)
				_ignoreDuplicateAccount = value
			End Set
		End Property

		Public Property EditAccountIfExists() As Boolean
			Get
				Return _editAccountIfExists
			End Get
			Set(ByVal value As Boolean)
				_editAccountIfExists = value
			End Set
		End Property

		Public Property UseAccountReferenceAsShortName() As Boolean
			Get
				Return _userAccountReferenceAsShortName
			End Get
			Set(ByVal value As Boolean)
				_userAccountReferenceAsShortName = value
			End Set
		End Property

#End Region

#Region " Constructors "

		Public Sub New(ByVal log As XmlLogWriter)
			MyBase.New(log)

		End Sub

#End Region

#Region " Methods "

		Public Sub ImportAccounts(ByVal dataRecords As DataRecordCollection)
			Try
				For Each record As SupplierAccountRecord In dataRecords

					Try
						RaiseBeforeDataProcessingEvent(New BeforeDataProcessingEventArgs(record))

						Dim cSupplier As SDO.PurchaseRecord = Nothing


						Try
							' Any lookup error is swallowed and leaves cSupplier as Nothing, so a
							' failed lookup is treated as a missing account and a create is
							' attempted.
							cSupplier = MySage.GetSupplierAccount(record.SupplierAccountNumber)
						Catch ex As Exception
							'swallow

						End Try

						'check if entry exist 
						If (cSupplier Is Nothing) Then
							cSupplier = CreateNewAccountInSage(record)

						ElseIf (Not EditAccountIfExists) Then

							' The duplicate is logged as a warning in both cases; the flag only
							' decides what the record carries.
							WriteLog(record, New DuplicateAccountWarning(record.SupplierAccountNumber).Message, EventLogEntryType.Warning)

							If IgnoreDuplicateAccount Then
								record.Warnings.Add(New DuplicateAccountWarning(record.SupplierAccountNumber))
							Else
								record.Exceptions.Add(New AccountAlreadyExistException(record.SupplierAccountNumber))
							End If
							' Continue For inside the Try still runs the Finally block, so skipped
							' duplicates also raise the after-processing event.
							Continue For

						Else
							' The memo runs first so the log shows the account's name before
							' EditAccount replaces it.
							CreateEditMemo(cSupplier, record)
							EditAccount(cSupplier, record)
						End If

					Catch exc As Exception
						record.Exceptions.Add(exc)
						WriteLog(record, exc.Message, EventLogEntryType.Error)

					Finally
						RaiseAfterDataProcessingEvent(New AfterDataProcessingEventArgs(record))      'raise event

					End Try

				Next
			Catch exc As Exception
				WriteLog(String.Format("Critical Error: {0}", exc.Message), EventLogEntryType.Error)
				Throw exc
			End Try

		End Sub

		''' <summary>
		''' Notes in the log which supplier account the import is about to overwrite, and the name it had.
		''' </summary>
		Private Sub CreateEditMemo(ByVal oSupplier As SDO.PurchaseRecord, ByVal oRecord As SupplierAccountRecord)
			WriteLog(oRecord, String.Format("Supplier: {0} ({1}) edited by import.", oRecord.SupplierAccountNumber, CStr(oSupplier.Fields("NAME").Value)), EventLogEntryType.Information)
		End Sub

		''' <summary>
		''' Copies the record's details onto the account, always sets TERMS to 30 Days, and commits
		''' with Update. A False result from Update becomes an exception.
		''' </summary>
		Private Sub EditAccount(ByVal oSupplier As SDO.PurchaseRecord, ByVal [record] As SupplierAccountRecord)
			oSupplier.Fields("NAME").Value = record.SupplierAccountName
			oSupplier.Fields("ADDRESS_1").Value = record.AddressLine1
			oSupplier.Fields("ADDRESS_2").Value = record.AddressLine2
			oSupplier.Fields("ADDRESS_3").Value = record.AddressLine3
			oSupplier.Fields("ADDRESS_4").Value = record.AddressLine4
			oSupplier.Fields("ADDRESS_5").Value = record.PostalCode
			oSupplier.Fields("CONTACT_NAME").Value = record.ContactName
			oSupplier.Fields("TELEPHONE").Value = record.ContactPhoneNo
			oSupplier.Fields("FAX").Value = record.ContactFax
			oSupplier.Fields("TERMS").Value = "30 Days"
			oSupplier.Fields("VAT_REG_NUMBER").Value = record.VatCode
			oSupplier.Fields("CREDIT_LIMIT").Value = record.CreditLimit
			oSupplier.Fields("DEF_NOM_CODE").Value = record.DefaultNominalAccount


			If (Not oSupplier.Update()) Then
				Throw New Exception(String.Format("Supplier: {0} failed to be added, method: 'Update' returned False!", record.SupplierAccountNumber))
			End If
		End Sub

		''' <summary>
		''' Account reference, country and currency are set only here, so editing an existing
		''' account never changes them. AddNew must succeed before any field is written, and the
		''' commit happens inside EditAccount.
		''' </summary>
		Private Function CreateNewAccountInSage(ByVal record As SupplierAccountRecord) As SDO.PurchaseRecord
			Dim cSupplier As SDO.PurchaseRecord

			cSupplier = CType(MySage.SageApplication.Line50.CreateObject("PurchaseRecord"), SDO.PurchaseRecord)
			If (cSupplier.AddNew()) Then
				cSupplier.Fields("ACCOUNT_REF").Value = record.SupplierAccountNumber
				cSupplier.Fields("COUNTRY_CODE").Value = record.CountryCode
				cSupplier.Fields("CURRENCY").Value = record.CurrencyCode
				EditAccount(cSupplier, record)

			Else
				Throw New Exception(String.Format("Supplier: {0} failed to be added, method: 'AddNew' returned False!", record.SupplierAccountNumber))
			End If

			Return cSupplier
		End Function
#End Region

	End Class
End Namespace
