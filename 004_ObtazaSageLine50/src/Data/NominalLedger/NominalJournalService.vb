Imports Obtaza.SageLink.ObjectStore.NominalLedger
Imports Obtaza.SageLink.Collections

Namespace Data.NominalLedger
''' <summary>
''' Manages the Posting of nominal ledger journals
''' Also will manage the PRN/ACC Lines for subsequent journals.
''' </summary>
''' <remarks></remarks>
Public Class NominalJournalService
    Inherits Obtaza.SageLink.ServiceManagerBase


    Private _updateNominalOnLine As Boolean
    Private _batchReference As String = String.Empty
    Private _batchNarrative As String = String.Empty
    Private _batchDate As Date = Date.Today

    ''' <summary>
    ''' When set to true the real time link will bet set to true
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UpdateNominalOnLine() As Boolean
        Get
            Return _updateNominalOnLine
        End Get
        Set(ByVal value As Boolean)
            _updateNominalOnLine = value
        End Set
    End Property


    ''' <summary>
    ''' Can be optionally used on a per batch basis to define
    ''' the batch reference for subsequent posting.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BatchReference() As String
        Get
            Return _batchReference
        End Get
        Set(ByVal value As String)
            _batchReference = value
        End Set
    End Property

    ''' <summary>
    ''' Can be optionally used on a per batch basis to define
    ''' the batch narrative for subsequent posting
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BatchNarrative() As String
        Get
            Return _batchNarrative
        End Get
        Set(ByVal value As String)
            _batchNarrative = value
        End Set
    End Property

    ''' <summary>
    ''' Can be optionally used on a per batch basis to defined
    ''' the values for the Batch date for subsequent posting
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BatchDate() As Date
        Get
            ' Returns only the date part, even though the setter keeps any time given.
            Return _batchDate.Date
        End Get
        Set(ByVal value As Date)
            _batchDate = value
        End Set
    End Property

    ''' <summary>
    ''' Creates the service with no log writer.
    ''' </summary>
    Public Sub New()
        MyBase.New(Nothing)
    End Sub

    Public Sub New(ByVal log As Diagnostics.XmlLogWriter)
        MyBase.New(log)
    End Sub

    ''' <summary>
    ''' Returns False when a record fails a lookup, and throws when all lookups pass but the values
    ''' do not sum to zero. An empty collection returns True.
    ''' </summary>
    Public Function ValidateDataCollection(ByVal dataSource As SageLink.Collections.DataRecordCollection) As Boolean
        ' Validate Data for processing
        Try
            Dim nominalTotal As Decimal = 0.0D
            Dim hasError As Boolean = False
            For Each rec As NominalJournalBatchRecord In dataSource
                rec.Exceptions.Clear()
                Try
                    ' The value is added before the lookups, so it still counts toward the total
                    ' when its record later fails.
                    nominalTotal += rec.GoodsValue
                    ' Test if the respective Nominal codes are present
                    MySage.GetNominalCode(rec.NominalAccount)
                    ' The cost centre is checked against the department list.
                    MySage.GetDepartment(rec.CostCentre)
                Catch ex As Exception
                    hasError = True
                    rec.Exceptions.Add(ex)
                End Try
            Next

            ' The balance is checked only when every line passed its lookups. For example, +100
            ' and -90 leave 10, which throws.
            If nominalTotal <> 0 And hasError = False Then Throw New Exception("Nominal Journal Batch do not balance!")

            Return Not hasError ' Only return true when all values are valid
        Catch ex As Exception
            ' A balance failure from above also ends up here and reaches the caller as an
            ' exception, not as False.
            Throw New Exception(String.Format("Data Validation failed due to an unexpected error: {0}", ex.Message))
        End Try
    End Function


    ''' <summary>
    ''' Posts a Nominal Journal Batch to the Sage Accounts ledger, NominalJournals records are assumed
    ''' to be sets of double sided entries in the Nominal ledger that carry the same batch identification.
    ''' </summary>
    ''' <param name="details">Details regarding the Posting of batch</param>
    ''' <param name="dataSource">A list of nominalJournalBatchRecord objects</param>
    ''' <returns>True when successful false otherwise</returns>
    ''' <remarks>The journal will accepts a list of datarecords of type NominalJournalBatchRecord</remarks>
    Public Function PostNominalJournalBatch(ByVal details As NominalJournalBatchDetails, ByVal dataSource As SageLink.Collections.DataRecordCollection) As Boolean
        ' Replaces the batch properties, and the values stay set for later calls on this instance.
        _batchDate = details.BatchDate
        _batchReference = details.BatchReference
        _batchNarrative = details.BatchNarrative
        Return PostNominalJournalBatch(dataSource)
    End Function

    ''' <summary>
    ''' Posts a Nominal Journal Batch to the Sage Accounts ledger, NominalJournals records are assumed
    ''' to be sets of double sided entries in the Nominal ledger that carry the same batch identification.
    ''' </summary>
    ''' <param name="dataSource">A list of nominalJournalBatchRecord objects</param>
    ''' <returns>True when successful false otherwise</returns>
    ''' <remarks>The journal will accepts a list of datarecords of type NominalJournalBatchRecord</remarks>
    Public Function PostNominalJournalBatch(ByVal dataSource As SageLink.Collections.DataRecordCollection) As Boolean
        Throw New Exception("This Method is not yet impleented!")
    End Function
End Class

End Namespace
