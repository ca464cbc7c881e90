' Imports customer account records into the Sage 50 sales ledger through the MySage connection
' inherited from the service manager base. ImportAccounts walks the record collection and raises a
' before and after event around each record. It looks up each account, creates a new SalesRecord
' when the lookup yields nothing, and passes new or editable accounts to EditAccount, which writes
' the shared fields and commits them. The flags must be set before ImportAccounts is called.
' Failures within one record are attached to that record and logged, so the loop continues.
Imports Obtaza.SageLink.ValidationRules
Imports Obtaza.SageLink.Collections
Imports Obtaza.SageLink.Caching

Namespace Data.SalesLedger

    Public Class CustomerAccountService
        Inherits Obtaza.SageLink.ServiceManagerBase

        ''' <summary>Will cause any duplicate to be ignored Instead of throwning a ItemAlreadyExistsException.</summary>
        Private _ignoreDuplicateAccount As Boolean

        ''' <summary>Will cause any duplicate to be ok& Instead of throwning a ItemAlreadyExistsException.</summary>
        Private _editAccountIfExists As Boolean

        ''' <summary>The Customer account Number will be Coming from the UDFx within Sage 50</summary>
        Private _userAccountReferenceAsShortName As Boolean

#Region "Properties"
        ''' <summary>
        ''' Read only when EditAccountIfExists is False: True attaches a warning to the record,
        ''' False attaches an AccountAlreadyExistException; in both cases the stored account is left
        ''' unchanged.
        ''' </summary>
        Public Property IgnoreDuplicateAccount() As Boolean
            Get
                Return _ignoreDuplicateAccount
            End Get
            Set(ByVal value As Boolean)
                _ignoreDuplicateAccount = value
            End Set
        End Property

        ''' <summary>
        ''' When True, an existing account goes to EditAccount and its fields are overwritten, and
        ''' IgnoreDuplicateAccount has no effect.
        ''' </summary>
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

        Public Sub New(ByVal log As Obtaza.Diagnostics.XmlLogWriter)
            MyBase.New(log)
        End Sub

        ''' <summary>
        ''' As for supplier accounts: a missing customer account is created; an existing one is either reported as a
        ''' duplicate or overwritten, depending on EditAccountIfExists.
        ''' </summary>
        Public Sub ImportAccounts(ByVal dataRecords As DataRecordCollection)
            Try
                For Each record As SageLink.ObjectStore.SalesLedger.CustomerAccountRecord In dataRecords
                    Try
                        RaiseBeforeDataProcessingEvent(New SageLink.BeforeDataProcessingEventArgs(record))

                        Dim cCustomer As SageDataObject220.SalesRecord = Nothing
                        ' Any exception from the lookup is treated like a Nothing result, so the
                        ' record falls through to creating a new account.
                        Try
                            cCustomer = MySage.GetCustomerAccount(record.CustomerAccountNumber)
                        Catch ex As Exception
                            'swallow: not found
                        End Try

                        If cCustomer Is Nothing Then
                            cCustomer = MySage.SageApplication.Line50.CreateObject("SalesRecord")
                            ' AddNew must succeed before any field is set; a False result throws,
                            ' and the per-record handler records it.
                            If Not cCustomer.AddNew() Then Throw New Exception(String.Format("Customer: {0} failed to be added, method: 'AddNew' returned False!", record.CustomerAccountNumber))
                            ' Account reference, country and currency are written only for new
                            ' accounts, so editing an existing account keeps its stored values for
                            ' these three.
                            cCustomer.Fields("ACCOUNT_REF").Value = record.CustomerAccountNumber
                            cCustomer.Fields("COUNTRY_CODE").Value = record.CountryCode
                            cCustomer.Fields("CURRENCY").Value = record.CurrencyCode
                        ElseIf Not EditAccountIfExists Then
                            ' The duplicate is logged as a warning whichever of the two outcomes
                            ' below follows.
                            WriteLog(record, New SageLink.Warnings.DuplicateAccountWarning(record.CustomerAccountNumber).Message, EventLogEntryType.Warning)
                            If IgnoreDuplicateAccount Then
                                record.Warnings.Add(New SageLink.Warnings.DuplicateAccountWarning(record.CustomerAccountNumber))
                            Else
                                record.Exceptions.Add(New SageLink.Exceptions.AccountAlreadyExistException(record.CustomerAccountNumber))
                            End If
                            ' Skips EditAccount for this record, but the Finally block still
                            ' raises the after event.
                            Continue For
                        End If
                        EditAccount(cCustomer, record)

                    Catch exc As Exception
                        ' Exceptions from the before-event handlers, AddNew, field writes or
                        ' Update land here and are kept on the record, so one bad record does not
                        ' stop the rest.
                        record.Exceptions.Add(exc)
                        WriteLog(record, exc.Message, EventLogEntryType.Error)
                    Finally
                        RaiseAfterDataProcessingEvent(New SageLink.AfterDataProcessingEventArgs(record))
                    End Try
                Next
            Catch exc As Exception
                ' Reached only for errors outside the per-record handling, such as an item that
                ' cannot be cast to CustomerAccountRecord; these stop the whole import.
                WriteLog(String.Format("Critical Error: {0}", exc.Message), EventLogEntryType.Error)
                Throw exc
            End Try
        End Sub

        ''' <summary>
        ''' Used for both new and existing accounts. TERMS is always set to a fixed "30 Days", the
        ''' postal code goes into ADDRESS_5, and nothing is saved unless Update returns True.
        ''' </summary>
        Private Sub EditAccount(ByVal oCustomer As SageDataObject220.SalesRecord, ByVal record As SageLink.ObjectStore.SalesLedger.CustomerAccountRecord)
            oCustomer.Fields("NAME").Value = record.CustomerAccountName
            oCustomer.Fields("ADDRESS_1").Value = record.AddressLine1
            oCustomer.Fields("ADDRESS_2").Value = record.AddressLine2
            oCustomer.Fields("ADDRESS_3").Value = record.AddressLine3
            oCustomer.Fields("ADDRESS_4").Value = record.AddressLine4
            oCustomer.Fields("ADDRESS_5").Value = record.PostalCode
            oCustomer.Fields("CONTACT_NAME").Value = record.ContactName
            oCustomer.Fields("TELEPHONE").Value = record.ContactPhoneNo
            oCustomer.Fields("FAX").Value = record.ContactFax
            oCustomer.Fields("TERMS").Value = "30 Days"
            oCustomer.Fields("VAT_REG_NUMBER").Value = record.VatCode
            oCustomer.Fields("CREDIT_LIMIT").Value = record.CreditLimit
            oCustomer.Fields("DEF_NOM_CODE").Value = record.DefaultNominalAccount

            If Not oCustomer.Update() Then
                Throw New Exception(String.Format("Customer: {0} failed to be added, method: 'Update' returned False!", record.CustomerAccountNumber))
            End If
        End Sub

    End Class

End Namespace
