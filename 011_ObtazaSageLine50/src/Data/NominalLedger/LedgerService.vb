' Posts nominal journal batches and imports nominal accounts into Sage. NominalJournalService
' keeps the batch date, reference and narrative in fields, which PostNominalJournalBatch can take
' from a NominalJournalBatchDetails. Before any line is posted, the batch is validated as a whole:
' every line's account and cost centre are looked up, and the goods values must sum to zero. Each
' line is then posted as its own single-split TransactionPost. NominalAccountService creates each
' nominal account that cannot be found, and turns an existing one into a warning or an error
' according to IgnoreDuplicateAccount. Both services raise before and after events around each
' record and report failures on the records.
Imports Obtaza.SageLink
Imports Obtaza.SageLink.Collections
Imports Obtaza.SageLink.ObjectStore
Imports Obtaza.SageLink.ObjectStore.NominalLedger

Imports Obtaza.Diagnostics

Namespace Data.NominalLedger


    Public Class NominalJournalService
        Inherits SageLink.ServiceManagerBase

        Private _updateNominalOnLine As Boolean
        Private _batchReference As String = String.Empty
        Private _batchNarrative As String = String.Empty
        ''' <summary>
        ''' The batch date starts as today, so a batch posted without details set is dated today.
        ''' </summary>
        Private _batchDate As DateTime = DateTime.Today

        Public Property UpdateNominalOnLine() As Boolean
            Get
                Return _updateNominalOnLine
            End Get
            Set(ByVal Value As Boolean)
                _updateNominalOnLine = Value
            End Set
        End Property

        Public Property BatchReference() As String
            Get
                Return _batchReference
            End Get
            Set(ByVal Value As String)
                _batchReference = Value
            End Set
        End Property

        Public Property BatchNarrative() As String
            Get
                Return _batchNarrative
            End Get
            Set(ByVal Value As String)
                _batchNarrative = Value
            End Set
        End Property

        Public Property BatchDate() As DateTime
            Get
                ' The getter drops any time of day, so a value set with a time comes back at
                ' midnight of the same day, while the field keeps the full value.
                Return _batchDate.Date
            End Get
            Set(ByVal Value As DateTime)
                _batchDate = Value
            End Set
        End Property

        Public Sub New()
            MyBase.New(CType(Nothing, XmlLogWriter))
        End Sub

        Public Sub New(ByVal log As XmlLogWriter)
            MyBase.New(log)
        End Sub

        Public Function ValidateDataCollection(ByVal dataSource As Obtaza.SageLink.Collections.DataRecordCollection) As Boolean

            Try
                Dim _totalBatchValue As Decimal = 0
                Dim _hasErrorOccured As Boolean = False

                For Each _nominalJournal As NominalJournalBatchRecord In dataSource
                    _nominalJournal.Exceptions.Clear()

                    Try
                        ' A line's value is added before its lookups run, so a line whose account
                        ' or cost centre lookup fails still counts toward the total.
                        _totalBatchValue += _nominalJournal.GoodsValue

                        MySage.GetNominalCode(_nominalJournal.NominalAccount)
                        MySage.GetDepartment(_nominalJournal.CostCentre)

                    Catch ex As Exception
                        _hasErrorOccured = True

                        _nominalJournal.Exceptions.Add(ex)
                    End Try
                Next

                ' The total is only checked when every line passed. An imbalance throws rather
                ' than returning False, and the catch below rewraps it, so the caller receives a
                ' "Data Validation failed" exception. For example, lines of 100 and -60 total 40
                ' and throw, while 100 and -100 total 0 and pass.
                If (_totalBatchValue <> 0) And (Not _hasErrorOccured) Then Throw New Exception("Nominal Journal Batch do not balance!")

                Return (Not _hasErrorOccured)

            Catch ex As Exception
                Throw New Exception(String.Format("Data Validation failed due to an unexpected error: {0}", ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' The details are copied into this service's fields, so they stay set for later calls made
        ''' through the other overload.
        ''' </summary>
        Public Function PostNominalJournalBatch(ByVal details As NominalJournalBatchDetails, ByVal dataSource As Obtaza.SageLink.Collections.DataRecordCollection) As Boolean

            Me._batchDate = details.BatchDate
            Me._batchReference = details.BatchReference
            Me._batchNarrative = details.BatchNarrative

            Return PostNominalJournalBatch(dataSource)

        End Function

        ''' <summary>
        ''' Posts with whatever batch date, reference and narrative are currently set on this
        ''' instance.
        ''' </summary>
        Public Function PostNominalJournalBatch(ByVal dataSource As Obtaza.SageLink.Collections.DataRecordCollection) As Boolean

            Try
                ' Nothing is posted unless every line passes validation.
                If Not ValidateDataCollection(dataSource) Then Return False

                For Each _nominalJournal As NominalJournalBatchRecord In dataSource
                    RaiseBeforeDataProcessingEvent(New BeforeDataProcessingEventArgs(_nominalJournal))
                    Try
                        PostNominalJournal(_nominalJournal)
                    Catch ex As Exception
                        _nominalJournal.Exceptions.Add(ex)
                        WriteLog(_nominalJournal, ex.Message, EventLogEntryType.Error)
                    Finally
                        RaiseAfterDataProcessingEvent(New AfterDataProcessingEventArgs(_nominalJournal))
                    End Try
                Next

                ' Lines posted earlier in the loop are not undone when a later line fails; the
                ' result is False if any record carries an exception.
                Return Not dataSource.HasErrors()

            Catch ex As Exception
                WriteLog(String.Format("Critical Error: {0}", ex.Message), EventLogEntryType.Error)
                ' Unlike ProcessBankTransfers and ImportAccounts, no Rollback call is made before
                ' rethrowing.
                Throw ex
            End Try

        End Function

        ''' <summary>
        ''' Posts one line as a journal debit (type 15, positive value) or credit (type 16, negative value), the two
        ''' types a bank transfer is posted with, with one split of no tax.
        ''' </summary>
        Private Sub PostNominalJournal(ByVal dataRecord As NominalJournalBatchRecord)
            ' A new TransactionPost is created for every line, so each line is posted, and can
            ' fail, on its own.
            Dim _transactionPost As SageDataObject220.TransactionPost = MySage.SageApplication.Line50.CreateObject("TransactionPost")
            Dim _splitData As SageDataObject220.SplitData

            ' A positive value gives type 15, and anything else, zero included, gives type 16;
            ' e.g. 250 posts as 15 and -250 as 16, both with a net amount of 250 below.
            _transactionPost.Header("TYPE").Value = If(dataRecord.GoodsValue > 0, CByte(15), CByte(16))
            _transactionPost.Header("DATE").Value = Me.BatchDate
            ' POSTED_DATE is the day of posting, while DATE is the batch date.
            _transactionPost.Header("POSTED_DATE").Value = DateTime.Today
            _transactionPost.Header("DETAILS").Value = Me.BatchNarrative
            _transactionPost.Header("INV_REF").Value = Me.BatchReference

            _splitData = _transactionPost.Items.Add
            _splitData.Fields("TYPE").Value = _transactionPost.Header("TYPE").Value
            ' Account and cost centre are upper-cased before being written, as ImportAccounts does
            ' for new account references.
            _splitData.Fields("NOMINAL_CODE").Value = dataRecord.NominalAccount.ToUpper()
            _splitData.Fields("DEPT_NUMBER").Value = dataRecord.CostCentre.ToUpper()
            _splitData.Fields("TAX_CODE").Value = MySage.Constants.TaxCode.NotApplicable
            ' The sign is carried by the type chosen above, so the amount written is never
            ' negative.
            _splitData.Fields("NET_AMOUNT").Value = Math.Abs(dataRecord.GoodsValue)
            _splitData.Fields("TAX_AMOUNT").Value = 0D
            _splitData.Fields("DATE").Value = Me.BatchDate
            _splitData.Fields("DETAILS").Value = Me.BatchNarrative

            ' On failure, the message includes the Sage engine's last error text.
            If Not _transactionPost.Update() Then Throw New Exception(String.Format("Nominal Journal Posting failed for the following reason: {0}", MySage.SageApplication.Line50SDOEngine.LastError.Text))
        End Sub


    End Class

    Public Class NominalAccountService
        Inherits SageLink.ServiceManagerBase

#Region " Properties "
        Private _createCCAndDepartment As Boolean
        Private _ignoreDuplicateAccount As Boolean

        Public Property CreateCostCentreAndDepartment() As Boolean
            Get
                Return Me._createCCAndDepartment
            End Get
            Set(ByVal Value As Boolean)
                Me._createCCAndDepartment = Value
            End Set
        End Property

        ''' <summary>
        ''' Decides whether an account that already exists becomes a warning or an exception on its
        ''' record.
        ''' </summary>
        Public Property IgnoreDuplicateAccount() As Boolean
            Get
                Return Me._ignoreDuplicateAccount
            End Get
            Set(ByVal Value As Boolean)
                Me._ignoreDuplicateAccount = Value
            End Set
        End Property
#End Region


#Region " Constructor & Destructor "
        Public Sub New(ByVal log As XmlLogWriter)
            MyBase.New(log)
        End Sub
#End Region


#Region " Functional logic "

        ''' <summary>
        ''' Creates each nominal account that does not exist yet; an existing one is a duplicate warning or error, as for
        ''' supplier accounts.
        ''' </summary>
        Public Function ImportAccounts(ByVal dataRecords As DataRecordCollection) As Boolean

            ' No validation pass runs first, so each record is created or rejected on its own.
            Try
                For Each record As NominalCodeRecord In dataRecords
                    RaiseBeforeDataProcessingEvent(New BeforeDataProcessingEventArgs(record))
                    Try
                        Dim oNominal As SageDataObject220.NominalRecord = Nothing
                        Try
                            ' Any exception from the lookup leaves oNominal as Nothing, which the
                            ' code below treats as a new account to create.
                            oNominal = MySage.GetNominalCode(record.Reference)
                        Catch ex As Exception
                            'swallow: not found
                        End Try

                        If oNominal Is Nothing Then
                            oNominal = MySage.SageApplication.Line50.CreateObject("NominalRecord")
                            ' AddNew is called before the fields are set and Update after them;
                            ' either one returning False throws with the method's name in the
                            ' message.
                            If Not oNominal.AddNew() Then Throw New Exception(String.Format("Nominal Account: {0} failed to be added, method: 'AddNew' returned False!", record.Reference))
                            oNominal.Fields("ACCOUNT_REF").Value = record.Reference.ToUpper()
                            oNominal.Fields("NAME").Value = record.Name
                            If Not oNominal.Update() Then Throw New Exception(String.Format("Nominal Account: {0} failed to be added, method: 'Update' returned False!", record.Reference))
                        Else
                            ' The duplicate is logged as a warning in both cases; only the list it
                            ' is added to on the record differs.
                            WriteLog(record, New Warnings.DuplicateAccountWarning(record.Reference).Message, EventLogEntryType.Warning)
                            If IgnoreDuplicateAccount Then
                                record.Warnings.Add(New Warnings.DuplicateAccountWarning(record.Reference))
                            Else
                                ' Without IgnoreDuplicateAccount the duplicate is an exception, so
                                ' the method returns False.
                                record.Exceptions.Add(New Exceptions.AccountAlreadyExistException(record.Reference))
                            End If
                        End If
                    Catch ex As Exception
                        record.Exceptions.Add(ex)
                        WriteLog(record, ex.Message, EventLogEntryType.Error)
                    Finally
                        RaiseAfterDataProcessingEvent(New AfterDataProcessingEventArgs(record))
                    End Try
                Next

                Return Not dataRecords.HasErrors()

            Catch ex As Exception
                WriteLog(String.Format("Critical Error: {0}", ex.Message), EventLogEntryType.Error)

                ' Only errors outside the per-record try reach this rollback; failures of single
                ' records are kept on the records instead.
                MySage.SageApplication.Rollback()

                Throw ex
            End Try

        End Function

#End Region
    End Class
End Namespace
