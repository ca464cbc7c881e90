' Imports supplier accounts into Sage, creating each missing one and, depending on two flags,
' either editing or reporting those that already exist. ImportAccounts looks up each supplier. A
' missing one goes to CreateNewAccountInSage, and an existing one goes to EditAccount when editing
' is allowed. Both paths write the shared field set through EditAccount and commit with Update.
' Failures and duplicates are recorded on each record and nothing is returned, so callers read the
' records afterwards.
Imports Obtaza.Diagnostics
Imports Obtaza.SageLink
Imports Obtaza.SageLink.Collections
Imports Obtaza.SageLink.Exceptions
Imports Obtaza.SageLink.ObjectStore
Imports Obtaza.SageLink.ObjectStore.PurchaseLedger
Imports Obtaza.SageLink.Warnings

Namespace Data.PurchaseLedger

Public Class SupplierAccountService
    Inherits ServiceManagerBase

    ''' <summary>
    ''' Consulted only when EditAccountIfExists is False: True records a duplicate as a warning,
    ''' False records it as an error on the record.
    ''' </summary>
    Private _ignoreDuplicateAccount As Boolean
    ''' <summary>
    ''' Takes priority over IgnoreDuplicateAccount; when True an existing supplier is overwritten
    ''' instead of being reported.
    ''' </summary>
    Private _editAccountIfExists As Boolean
    Private _userAccountReferenceAsShortName As Boolean

    Public Property IgnoreDuplicateAccount As Boolean
        Get
            Return _ignoreDuplicateAccount
        End Get
        Set(ByVal value As Boolean)
            _ignoreDuplicateAccount = value
        End Set
    End Property

    Public Property EditAccountIfExists As Boolean
        Get
            Return _editAccountIfExists
        End Get
        Set(ByVal value As Boolean)
            _editAccountIfExists = value
        End Set
    End Property

    Public Property UseAccountReferenceAsShortName As Boolean
        Get
            Return _userAccountReferenceAsShortName
        End Get
        Set(ByVal value As Boolean)
            _userAccountReferenceAsShortName = value
        End Set
    End Property

    Public Sub New(ByVal log As XmlLogWriter)
        MyBase.New(log)

    End Sub

#Region "Public Method"

    ''' <summary>
    ''' Each record runs inside its own Try, so the before event, lookup and write for one supplier
    ''' cannot stop the others. The after event fires from Finally even when the record failed.
    ''' </summary>
    Public Sub ImportAccounts(ByVal dataRecords As DataRecordCollection)

        Try

            For Each dataRecord As SupplierAccountRecord In dataRecords


                Try

                    RaiseBeforeDataProcessingEvent(New Obtaza.SageLink.BeforeDataProcessingEventArgs(dataRecord))

                    Dim supplier As SageDataObject250.PurchaseRecord = Nothing


                    ' Any exception from the lookup is swallowed and leaves supplier as Nothing,
                    ' so a failed lookup is treated the same as a missing account and leads to a
                    ' create.
                    Try

                        supplier = MySage.GetSupplierAccount(dataRecord.SupplierAccountNumber)


                    Catch ex As Exception

                        'Supplier does not exists


                    End Try

                    If supplier Is Nothing Then
                        supplier = CreateNewAccountInSage(dataRecord)

                    Else

                        'Supplier already exists

                        If Not EditAccountIfExists Then

                            'The user wants to ignore if the Customer already exists
                            WriteLog(dataRecord, New DuplicateAccountWarning(dataRecord.SupplierAccountNumber).Message, EventLogEntryType.Warning)


                            ' The duplicate has already been logged as a warning; this only
                            ' decides whether the record gets a warning or an error.
                            If IgnoreDuplicateAccount Then

                                dataRecord.Warnings.Add(New DuplicateAccountWarning(dataRecord.SupplierAccountNumber))

                            Else

                                dataRecord.Exceptions.Add(New AccountAlreadyExistException(dataRecord.SupplierAccountNumber))

                            End If

                        Else

                            CreateEditMemo(supplier, dataRecord)


                            EditAccount(supplier, dataRecord)

                        End If

                    End If

                Catch ex As Exception

                    dataRecord.Exceptions.Add(ex)
                    WriteLog(dataRecord, ex.Message, EventLogEntryType.Error)

                Finally

                    RaiseAfterDataProcessingEvent(New Obtaza.SageLink.AfterDataProcessingEventArgs(dataRecord))

                End Try

            Next


        Catch ex As Exception

            WriteLog(String.Format("Critical Error: {0}", ex.Message), EventLogEntryType.Error)
            Throw ex

        End Try

    End Sub

#End Region

#Region "Private Method"

    Private Sub CreateEditMemo(ByVal oSupplier As SageDataObject250.PurchaseRecord, ByVal oRecord As SupplierAccountRecord)

    End Sub

    ''' <summary>
    ''' Overwrites the name, address, contact, VAT, credit limit and default nominal fields from the
    ''' record, sets TERMS to a fixed value, and commits. Used for both new and existing suppliers,
    ''' so ACCOUNT_REF, COUNTRY_CODE and CURRENCY stay unchanged when an existing account is edited.
    ''' </summary>
    Private Sub EditAccount(ByVal oSupplier As SageDataObject250.PurchaseRecord, ByVal record As SupplierAccountRecord)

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

        If Not oSupplier.Update() Then
            Throw New Exception(String.Format("Supplier: {0} failed to be added, method: 'Update' returned False!", record.SupplierAccountNumber))
        End If

    End Sub

    ''' <summary>
    ''' AddNew must succeed before any field is written. The reference, country and currency are set
    ''' only here, then EditAccount fills the rest and performs the Update that saves the new
    ''' account.
    ''' </summary>
    Private Function CreateNewAccountInSage(ByVal record As SupplierAccountRecord) As SageDataObject250.PurchaseRecord

        ' Create object
        Dim oSupplier As SageDataObject250.PurchaseRecord = CType(MySage.SageApplication.Line50.CreateObject("PurchaseRecord"), SageDataObject250.PurchaseRecord)

        'Add new supplier account
        If oSupplier.AddNew() Then

            'Set Account Reference:
            oSupplier.Fields("ACCOUNT_REF").Value = record.SupplierAccountNumber
            oSupplier.Fields("COUNTRY_CODE").Value = record.CountryCode
            oSupplier.Fields("CURRENCY").Value = record.CurrencyCode

            EditAccount(oSupplier, record)

        Else

            Throw New Exception(String.Format("Supplier: {0} failed to be added, method: 'AddNew' returned False!", record.SupplierAccountNumber))

        End If

        Return oSupplier

    End Function

#End Region

End Class

End Namespace
