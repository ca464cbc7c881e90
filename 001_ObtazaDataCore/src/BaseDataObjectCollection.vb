Imports System.Data.SqlClient
Imports System.ComponentModel

''' <summary>
''' Typed list that fills itself from a SQL table: each query method builds SQL text and runs it on
''' the shared ServerConnection's active connection and transaction, and ProcessReader turns each
''' row into a new item populated through IPersistentObject.
''' </summary>
Public MustInherit Class BaseDataObjectCollection(Of T)
    Inherits BindingList(Of T)

#Region " Members "
    Protected _server As ServerConnection
    Protected _tableName As String
    ''' <summary>
    ''' Both hold whole SQL fragments, including their keywords, and are spliced verbatim into
    ''' ApplyFilter's statement; while empty they add nothing to it.
    ''' </summary>
    Protected _defaultOrderBy As String = String.Empty
    Protected _filterClause As String = String.Empty
    ''' <summary>
    ''' When True, a query that adds no items raises AvNoRecordsFoundException naming the table.
    ''' </summary>
    Protected _throwNoDataException As Boolean = False
    Protected _transactionOption As TransactionOption = TransactionOption.RequiresNew
#End Region

#Region " Constructors "
    Sub New(ByVal serverConnection As ServerConnection)
        _server = serverConnection
    End Sub

    Sub New()
    End Sub

#End Region

#Region " Properties "
    Public Property OrderBy() As String
        Get
            Return _defaultOrderBy
        End Get
        Set(ByVal Value As String)
            ' Example: setting "Name DESC" stores "Order By Name DESC", and a blank value clears
            ' it. Trim is called on the value, so Nothing throws.
            If Value.Trim() <> String.Empty Then
                _defaultOrderBy = String.Format("Order By {0}", Value)
            Else
                _defaultOrderBy = String.Empty
            End If
        End Set

    End Property

    Public Property FilterClause() As String
        Get
            Return _filterClause
        End Get
        Set(ByVal Value As String)
            If Value.Trim() <> String.Empty Then
                _filterClause = String.Format("Where {0}", Value)
            Else
                ' A blank filter is stored as an always-false condition, so ApplyFilter then
                ' returns no rows; only the initial empty value selects the whole table.
                _filterClause = "WHERE 1=2"
            End If
        End Set
    End Property

    Public Property ThrowNoDataException() As Boolean
        Get
            Return _throwNoDataException
        End Get
        Set(ByVal value As Boolean)
            _throwNoDataException = value
        End Set
    End Property

    Public Sub BeginTran()
        If _transactionOption = TransactionOption.RequiresNew Then
            _server.BeginTransaction()
        End If
    End Sub

    Public Sub RollBackTran()
        If _transactionOption = TransactionOption.RequiresNew Then
            _server.Rollback()
        End If
    End Sub

    Public Sub CloseConnection()
        If _transactionOption = TransactionOption.RequiresNew Then
            _server.Close()
        End If
    End Sub

    Public Sub OpenConnection()
        If _transactionOption = TransactionOption.RequiresNew Then
            _server.Open()
        End If
    End Sub

    Public Sub CommitTran()
        If _transactionOption = TransactionOption.RequiresNew Then
            _server.Commit()
        End If
    End Sub

    Public Property TransactionOption() As TransactionOption
        Get
            Return _transactionOption
        End Get
        Set(ByVal value As TransactionOption)
            _transactionOption = value
        End Set
    End Property
#End Region

#Region " Methods "
    Protected Sub ValidateConnection()
        If _server Is Nothing Then
            Throw New ApplicationException("Active connection not set for this object")
        End If
    End Sub

    Public Overridable Function Filter(ByVal field As DataField, ByVal value As String) As Boolean
        Dim sql As String = String.Format("SELECT * FROM {0} WHERE {1}", GetBaseTableName(), BuildWhereClause(field, value))
        Dim cmd As SqlCommand = PrepareTextCommand(sql)
        ' FinalizeFilterCommand is the hook that lets subclasses alter the command before it runs;
        ' Search builds the same SQL without it.
        cmd = FinalizeFilterCommand(cmd)
        Return ProcessReader(cmd.ExecuteReader)
    End Function

    Public Function ApplyFilter() As Boolean
        ' Uses _tableName directly rather than GetBaseTableName, so an override of that method
        ' does not change this query.
        Dim cmd As SqlCommand = PrepareTextCommand(String.Format("Select * From {0} {1} {2}", _tableName, _filterClause, _defaultOrderBy))
        Return ProcessReader(cmd.ExecuteReader)
    End Function

    Public Overridable Function FinalizeFilterCommand(ByVal cmd As SqlCommand) As SqlCommand
        Return cmd
    End Function

    Public Overridable Function Search(ByVal field As DataField, ByVal value As String) As Boolean
        'Build sql WHERE clause.
        Dim sql As String = String.Format("SELECT * FROM {0} WHERE {1}", GetBaseTableName(), BuildWhereClause(field, value))
        Dim cmd As SqlCommand = PrepareTextCommand(sql)
        Return ProcessReader(cmd.ExecuteReader)
    End Function

    Public Overridable Function Search(ByVal oQuery As Query) As Boolean
        Dim sql As String = String.Format("SELECT * FROM {0} WHERE ", GetBaseTableName())
        ' The query's filter groups are joined by its own operator, as ProcessFilters joins any
        ' nested group.
        Dim searchCondition As String = ProcessFilters(oQuery.Filters)

        sql = String.Format("{0} {1}", sql, searchCondition)
        Dim cmd As SqlCommand = PrepareTextCommand(sql)
        Return ProcessReader(cmd.ExecuteReader)
    End Function

    Public Overridable Function Search(ByVal searchFilters As Filters) As Boolean
        Dim myQuery As New Query
        ' The filters become the query's only group, so their own LogicalOperator joins their
        ' clauses.
        myQuery.Filters.Add(searchFilters)
        Return Search(myQuery)
    End Function

    Protected Overloads Function ProcessFilters(ByVal oFilters As Filters) As String
        Dim clause As String = String.Empty
        Dim filterCount As Integer = oFilters.Count
        Dim i As Integer = 0
        Dim clauses As New ArrayList
        Dim filterItem As Object

        While (i < filterCount)

            filterItem = oFilters.Item(i)

            ' Only an item whose exact type is Filters is treated as a nested group and processed
            ' recursively; everything else, including subclasses, goes to BuildFilterClause.
            If filterItem.GetType() Is GetType(Filters) Then
                clause = ProcessFilters(filterItem)
                i += 1
                clauses.Add(clause)

            Else
                clause = String.Format("({0})", BuildFilterClause(filterItem))
                clauses.Add(clause)
                i += 1
            End If

        End While

        Dim flterCls As String = String.Empty
        ' A single clause is returned unchanged, and an empty list gives an empty string.
        ' Otherwise the clauses are joined by the operator's enum name and wrapped: for (a) and
        ' (b) with And, the loop yields " (a) And", then " (a) And (b)", then "( (a) And (b))".
        If clauses.Count = 1 Then
            flterCls = CType(clauses.Item(0), String)

        Else
            Dim k As Integer
            For k = 0 To clauses.Count - 1
                flterCls = String.Format("{0} {1}", flterCls, clauses.Item(k))
                If k + 1 < clauses.Count Then
                    flterCls = String.Format("{0} {1}", flterCls, [Enum].GetName(GetType(LogicalOperator), oFilters.LogicalOperator))
                Else
                    flterCls = String.Format("({0})", flterCls)
                End If
            Next
        End If

        Return flterCls
    End Function

    Protected Overridable Function GetBaseTableName() As String
        Return _tableName
    End Function

    Protected Function BuildFilterClause(ByVal field As Filter) As String

        ' None and All are rewritten to IsEqualsTo on the Filter itself, so the caller's object is
        ' changed too.
        If field.FilterOperator = FilterOperator.None Or field.FilterOperator = FilterOperator.All Then
            field.FilterOperator = FilterOperator.IsEqualsTo
        End If

        Dim fCls As String
        If field.DataType Is GetType(String) Then
            ' Values are always quoted as text with single quotes doubled, so O'Brien becomes
            ' 'O''Brien'; numbers are sent as quoted strings as well.
            fCls = String.Format("{0} {1} '{2}'", field.FieldName, SqlComparisionOperator.GetKeyword(field.FilterOperator), Replace(field.Value, "'", "''"))

        ElseIf field.DataType Is GetType(DateTime) Then

            If Not (field.FilterOperator = FilterOperator.IsLike) And Not (field.FilterOperator = FilterOperator.IsNotLike) Then
                ' Dates keep only the yyyy-MM-dd part, so any time of day in the value is dropped;
                ' Convert.ToDateTime parses with the current culture.
                fCls = String.Format("{0} {1} '{2}'", field.FieldName, SqlComparisionOperator.GetKeyword(field.FilterOperator), Convert.ToDateTime(field.Value).ToString("yyyy-MM-dd"))
            Else
                Throw New ApplicationException("Search functionality currently not supported on 'DATETIME' datatype for search operator 'LIKE'")
            End If

        Else
            fCls = String.Format("{0} {1} '{2}'", field.FieldName, SqlComparisionOperator.GetKeyword(field.FilterOperator), Replace(field.Value, "'", "''"))
        End If

        Return fCls
    End Function

    Protected Function BuildWhereClause(ByVal field As DataField, ByVal value As String) As String
        Dim sql As String
        'Search of String DataType is only support with the LIKE clause as of now
        If field.DataType Is GetType(String) Then
            ' Strings match by prefix: field Name with value Sm gives Name LIKE 'Sm%'; a % or _
            ' inside the value still acts as a LIKE wildcard.
            sql = String.Format("{0} LIKE '{1}%'", field.FieldName, Replace(value, "'", "''"))
        ElseIf field.DataType Is GetType(DateTime) Then
            Throw New ApplicationException(String.Format("Search functionality currently not supported on this datatype '{0}'", field.DataType.FullName))
        Else
            sql = String.Format("{0} = '{1}'", field.FieldName, Replace(value, "'", "''"))
        End If

        Return sql
    End Function

    'Support methods
    Protected Overloads Function ProcessReader(ByVal reader As SqlDataReader) As Boolean
        Try
            ' Captured before reading, so the result reports whether the query returned rows, not
            ' how many items were added.
            Dim yesRecordsFound As Boolean = reader.HasRows
            ' Clear runs even when the query returns nothing, so an empty result empties the list.
            Me.Clear()
            Dim newItem As Object
            If reader.HasRows() Then
                While reader.Read
                    'Create new instance of dataobject and populate
                    newItem = Me.AddNew
                    Dim iper As IPersistentObject
                    iper = CType(newItem, IPersistentObject)
                    ' The connection is handed over before Populate, so the item already has it
                    ' while Populate runs.
                    iper.DBServer = _server
                    iper.Populate(reader)
                End While
            End If

            'Close reader
            reader.Close()

            'Throw any exceptions
            If Me.Count = 0 AndAlso ThrowNoDataException Then
                Throw New AvNoRecordsFoundException(_tableName)
            End If

            'Perform post-processing
            OnProcessReaderComplete()

            Return yesRecordsFound

        Catch ex As Exception
            Throw ex
        Finally
            ' Covers exits through an exception, when the earlier Close was not reached.
            If Not reader.IsClosed Then reader.Close()
        End Try
    End Function

    Protected Overridable Sub OnProcessReaderComplete()
    End Sub

    'Support methods for SPs and Text Commands
    Protected Function PrepareSpCommand(ByVal commandText As String) As IDbCommand
        Dim command As New SqlCommand
        command.CommandType = CommandType.StoredProcedure
        command.CommandText = commandText
        command.Connection = _server.ActiveConnection
        ' Commands pick up the active transaction, so work done after BeginTran is committed or
        ' rolled back with it; _server must be set beforehand.
        command.Transaction = _server.ActiveTransaction
        Return command
    End Function

    Protected Function FillDataAdapter(ByVal tableName As String, ByVal command As SqlCommand) As DataTable
        Dim da As New SqlDataAdapter(command)
        Dim dtbl As New DataTable(tableName)

        ' Fill opens and closes the connection itself if it is closed; a connection that is
        ' already open is left open.
        da.Fill(dtbl)

        Return dtbl
    End Function

    ReadOnly Property RecordCount() As Integer
        Get
            ' Counts the whole table on every read, ignoring the filter clause and the items
            ' already loaded.
            Dim command As IDbCommand = PrepareTextCommand(String.Format("SELECT Count(*) FROM {0}", GetBaseTableName))
            Return CType(command.ExecuteScalar(), Integer)
        End Get
    End Property

    Protected Function PrepareTextCommand(ByVal commandText As String) As IDbCommand
        Dim command As New SqlCommand
        command.CommandType = CommandType.Text
        command.CommandText = commandText
        command.Connection = _server.ActiveConnection
        command.Transaction = _server.ActiveTransaction
        Return command
    End Function

    Protected Sub PrepareTextCommand(ByVal commandText As String, ByVal command As IDbCommand)
        command.CommandType = CommandType.Text
        command.CommandText = commandText
        command.Connection = _server.ActiveConnection
        command.Transaction = _server.ActiveTransaction
    End Sub

    Public Function Load(ByVal cmd As IDbCommand) As Boolean
        Dim rs As IDataReader = cmd.ExecuteReader
        ' The reader is cast to SqlDataReader, so the command must come from SqlClient.
        Return Me.ProcessReader(CType(rs, SqlDataReader))
    End Function

#End Region

End Class
