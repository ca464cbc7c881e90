Imports Obtaza.Data.Core
Imports System.Data.SqlServerCe
Imports System.Data
Imports System.ComponentModel

''' <summary>
''' <c>SQLCeBaseDataObjectCollection</c> provides base class for any 
''' collection of data objects individual instances of which are based
''' on <c>ISQLCePersistentObject</c>
''' </summary>
''' <remarks>
''' See <see cref="ISQLCePersistentObject"/>
''' </remarks>
Public MustInherit Class SQLCeBaseDataObjectCollection(Of T)
    Inherits BindingList(Of T)


#Region "Member variables"

    Protected _server As SQLCeServerConnection
    Protected _tableName As String
    Protected _defaultOrderBy As String = String.Empty
    Protected _filterClause As String = String.Empty
    Protected _throwNoDataException As Boolean = False
    Protected _transactionOption As TransactionOption = TransactionOption.RequiresNew

    Public Property OrderBy() As String
        Get

            ' Returns the prefixed clause, not the value that was assigned, so it can be appended
            ' directly after the FROM and WHERE parts.
            Return _defaultOrderBy
        End Get
        Set(ByVal value As String)
            ' Value must not be Nothing, since Trim is called on it. A blank value clears
            ' ordering. Otherwise the prefix is added here, so callers pass only the column list:
            ' "LastName DESC" becomes "Order By LastName DESC".
            If Not value.Trim() = String.Empty Then
                _defaultOrderBy = String.Format("Order By {0}", value)
            Else
                _defaultOrderBy = String.Empty
            End If
        End Set
    End Property
    ''' <summary>
    ''' Property that is used to hold collection filter clause, if any
    ''' </summary>
    ''' <remarks>
    ''' Once set call <seealso cref="ApplyFilter()"/> to apply the filter to 
    ''' the collection load process. 
    ''' </remarks>
    Public Property FilterClause() As String
        Get
            Return _filterClause
        End Get
        Set(ByVal value As String)
            ' Value must not be Nothing, since Trim is called on it. A non-blank value gets the
            ' Where prefix added here. A blank one becomes a condition no row satisfies, so
            ' ApplyFilter then loads an empty collection rather than the whole table.
            If Not value.Trim() = String.Empty Then
                _filterClause = String.Format("Where {0}", value)
            Else
                _filterClause = "WHERE 1=2"
            End If
        End Set
    End Property
    ''' <summary>
    ''' Property is used to specify whether or not <see cref="AvNoRecordsFoundException">NoRecordFound</see> error should be thrown
    ''' when there are no reocrds retreieved from the database matching the criteria
    ''' </summary>
    Public Property ThrowNoDataException() As Boolean
        Get
            Return _throwNoDataException
        End Get
        Set(ByVal value As Boolean)
            _throwNoDataException = value
        End Set
    End Property
    Public Sub BeginTran()
        ' These helpers act only when the collection owns its transaction (RequiresNew). With any
        ' other option they do nothing, leaving the shared connection and transaction to whoever
        ' created them.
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

    Public Sub New(ByVal serverConnection As SQLCeServerConnection)
        _server = serverConnection
    End Sub

    ''' <summary>
    ''' Leaves _server unset, so every query method fails until a subclass assigns it.
    ''' </summary>
    Public Sub New()

    End Sub


    ''' <summary>
    ''' Validates whether the collection is connected to Database yet
    ''' </summary>
    ''' <remarks>
    ''' Only gets called from methods requiring connection to database.
    ''' </remarks>
    Protected Sub ValidateConnection()
        If _server Is Nothing Then
            Throw New ApplicationException("Active connection not set for this object")
        End If
    End Sub

    ''' <summary>
    ''' Base Filter </summary>
    ''' <param name="field"><see cref="field">Field</see> </param>
    ''' <param name="value">value </param>
    ''' <returns>True/False</returns>
    ''' <remarks>
    ''' Searches collection for the values matching the filter input. 
    ''' Processes the reader to populate collection
    ''' </remarks>
    Public Overridable Function Filter(ByVal field As DataField, ByVal value As String) As Boolean
        ' Builds the same query as Search on a single field, except that FinalizeFilterCommand can
        ' change the command before it runs.
        Dim sql As String = String.Format("SELECT * FROM {0} WHERE {1}", GetBaseTableName(), _
                                          BuildWhereClause(field, value))
        Dim oCmd As SQLCeCommand = PrepareTextCommand(sql)
        oCmd = FinalizeFilterCommand(oCmd)

        'finalize command adds custom defined where clauses in case the collection 
        'is inheriting from the base class in future; and requires custom 

        Return ProcessReader(oCmd.ExecuteReader())
    End Function

    Public Function ApplyFilter() As Boolean
        Dim oCmd As SQLCeCommand

        ' Uses _tableName rather than GetBaseTableName and appends whatever FilterClause and
        ' OrderBy currently hold. Both are empty by default, so without them every row is loaded
        ' in database order.
        oCmd = PrepareTextCommand(String.Format("Select * From {0} {1} {2}", _tableName, _filterClause, _defaultOrderBy))
        Return ProcessReader(oCmd.ExecuteReader())
    End Function

    ''' <summary>
    ''' sub class is meant to overload this method and 
    ''' put Custom filter logic in the subclass.
    ''' </summary>
    ''' <param name="cmd">command</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function FinalizeFilterCommand(ByVal cmd As SQLCeCommand) As SQLCeCommand
        Return cmd
    End Function

    ''' <summary>
    ''' Generic single filter search that uses like operator instead of filter operator.
    ''' </summary>
    ''' <param name="field">field on which search is issued</param>
    ''' <param name="value">field value</param>
    ''' <returns>True/False</returns>
    ''' <remarks>Uses Command Object internally. </remarks>
    Public Overridable Function Search(ByVal field As DataField, ByVal value As String) As Boolean
        Dim sql As String = String.Format("SELECT * FROM {0} WHERE {1}", GetBaseTableName(), _
                                          BuildWhereClause(field, value))
        Dim oCmd As SQLCeCommand = PrepareTextCommand(sql)

        Return ProcessReader(oCmd.ExecuteReader())
    End Function

    Public Overridable Function Search(ByVal oQuery As Query) As Boolean

        'for the purposes of search pass individual filter objects into the search
        'collection; each filter object is tied together in the where clause combined. 
        Dim sql As String = String.Format("SELECT * FROM {0} WHERE ", GetBaseTableName())
        Dim filterString As String = String.Empty
        Dim parameterValues As ArrayList = New ArrayList

        ' there should only be a single filter object added to the collection, when search function is called

        ' The query's filter groups are joined by its own operator, as any nested group is.
        filterString = ProcessFilters(oQuery.Filters)

        'rebuild the sql
        ' A query without filters loads nothing, as a blank FilterClause does.
        If filterString = String.Empty Then filterString = "1=2"
        sql = String.Format("{0} {1}", sql, filterString)

        Dim cmd As SQLCeCommand = PrepareTextCommand(sql)

        Return ProcessReader(cmd.ExecuteReader())
    End Function

    Public Overridable Function [Search](ByVal searchFilters As Filters) As Boolean
        Dim sq As Query = New Query

        sq.Filters.Add(searchFilters)
        Return Search(sq)
    End Function


    Protected Function ProcessFilters(ByVal oFilters As Filters) As String
        Dim filterString As String = String.Empty
        Dim index As Integer = 0
        Dim partsArrayList As ArrayList = New ArrayList

        Dim filterCount As Integer = oFilters.Count()
        Do While index < filterCount
            Dim filterItem As Object

            filterItem = oFilters.Item(index)
            
            ' The type test is exact. An entry whose type only derives from Filters is not
            ' recursed into; it goes down the Filter branch instead.
            If filterItem.GetType() Is GetType(Filters) Then
                filterString = ProcessFilters(CType(filterItem, Filters))
                index = index + 1
                partsArrayList.Add(filterString)
            Else
                filterString = String.Format("({0})", BuildFilterClause(CType(filterItem, Filter)))
                partsArrayList.Add(filterString)
                index = index + 1
            End If
        Loop

        Dim sqlCondition As String = String.Empty

        ' A single part is returned as it is, without the group's operator or extra parentheses.
        ' With no entries the loop below runs zero times and an empty string comes back.
        If partsArrayList.Count = 1 Then
            sqlCondition = partsArrayList.Item(0)
        Else

            'offsets
            'logical operator applies to all parameters added outside of its parenthesis
            'ie. ((parameter1 <logicaloperator> parameter2) <logicaloperator> parameter3)
        
            For partIndex As Integer = 0 To partsArrayList.Count - 1
                sqlCondition = String.Format("{0} {1}", sqlCondition, partsArrayList.Item(partIndex))
                If partIndex + 1 < partsArrayList.Count Then
                    ' The enum member name is written straight into the SQL text, so
                    ' LogicalOperator member names must also be valid SQL keywords.
                    sqlCondition = String.Format("{0} {1}", sqlCondition, [Enum].GetName(GetType(LogicalOperator), oFilters.LogicalOperator))
                Else
                    sqlCondition = String.Format("({0})", sqlCondition)
                End If
            Next
        End If
        Return sqlCondition
    End Function

    ''' <summary>
    ''' overloadable base collection class should override this method
    ''' in order to build the filter etc with base table name instead
    ''' of inner join across multiple table. Inner joins should be used 
    ''' when geting a single row out
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overridable Function GetBaseTableName() As String
        Return _tableName
    End Function

    Protected Function BuildFilterClause(ByVal field As Filter) As String
        ' None and All carry no comparison of their own, so they are compared as IsEqualsTo.
        If field.FilterOperator = FilterOperator.None Or field.FilterOperator = FilterOperator.All Then
            field.FilterOperator = FilterOperator.IsEqualsTo
        End If

        Dim criteria As String

        If field.DataType Is GetType(String) Then
            criteria = String.Format("{0} {1} '{2}'", field.FieldName, SqlComparisionOperator.GetKeyword(field.FilterOperator), EscapeSqlLiteral(field.Value))
        ElseIf field.DataType Is GetType(Date) Then
            If field.FilterOperator = FilterOperator.IsLike Or field.FilterOperator = FilterOperator.IsNotLike Then
                Throw New ApplicationException("Search functionality currently not supported on 'DATETIME' datatype for search operator 'LIKE'")
            Else
                ' Dates are written as yyyy-MM-dd, which drops the time of day. The conversion
                ' throws for a value that is not a date.
                criteria = String.Format("{0} {1} '{2}'", field.FieldName, SqlComparisionOperator.GetKeyword(field.FilterOperator), Convert.ToDateTime(field.Value).ToString("yyyy-MM-dd"))
            End If
        Else
            ' Values that are neither strings nor dates are still quoted, leaving the database to
            ' convert the literal to the column type.
            criteria = String.Format("{0} {1} '{2}'", field.FieldName, SqlComparisionOperator.GetKeyword(field.FilterOperator), EscapeSqlLiteral(field.Value))
        End If

        Return criteria
    End Function

    Protected Function BuildWhereClause(ByVal field As DataField, ByVal value As String) As String
        Dim criteria As String
        If field.DataType Is GetType(String) Then
            ' Strings match by prefix: value "O'B" gives "FieldName LIKE 'O''B%'". Any % or _
            ' inside the value also acts as a wildcard.
            criteria = String.Format("{0} LIKE '{1}%'", field.FieldName, EscapeSqlLiteral(value))
        ElseIf field.DataType Is GetType(DateTime) Then
            ' Date and DateTime are the same type in Visual Basic, so any date field is refused
            ' here.
            Throw New ApplicationException(String.Format("Search functionality currently not supported on this datatype '{0}'", field.DataType.FullName))
        Else
            '''choose default clause
            criteria = String.Format("{0} = '{1}'", field.FieldName, EscapeSqlLiteral(value))
        End If

        Return criteria
    End Function

    ''' <summary>
    ''' Doubles single quotes so that a value can be placed inside a SQL string literal
    ''' </summary>
    Private Shared Function EscapeSqlLiteral(ByVal value As Object) As String
        ' A missing value becomes an empty literal, so it matches empty strings and not database
        ' nulls.
        If value Is Nothing Then
            Return String.Empty
        End If
        ' For example, it's becomes it''s, which the database reads back as a single quote.
        Return value.ToString().Replace("'", "''")
    End Function

    ''' <summary>
    ''' Method used to process the reader object. Assumes that Collection T is derived from
    ''' ISQLCePersistentObject. This method is also used to populate the Collection with 
    ''' objects.
    ''' </summary>
    ''' <param name="reader">Data reader object for a given table</param>
    ''' <returns>Boolean = false if no records found else true</returns>
    ''' <remarks>ISQLCePersistentObject is interface that exposes three methods to process reader
    ''' object as well as to get database connection from the container collection object. 
    ''' </remarks>
    Protected Function ProcessReader(ByVal reader As SQLCeDataReader) As Boolean
        Try
            ' Captured before any Read. The return value says whether the query matched rows,
            ' whatever ThrowNoDataException is set to.
            Dim hasRows As Boolean = reader.HasRows


            'populate the generic collection object
            Me.Clear()

            ' The collection has just been cleared, so each load replaces the earlier contents
            ' instead of appending to them.
            If reader.HasRows Then
                While reader.Read()
                    ' BindingList AddNew needs T to have a parameterless constructor or an
                    ' AddingNew handler. T must also implement ISQLCePersistentObject, or the next
                    ' assignment fails with a cast error.
                    Dim obj As Object = AddNew()
                    Dim oPersObj As ISQLCePersistentObject = obj

                    'let object have a reference to server
                    oPersObj.DBServer = _server
                    ' DBServer is set before Populate so the object can reach the connection while
                    ' it reads its fields.
                    oPersObj.Populate(reader)
                End While
            End If

            ' The reader is closed before the no-data check and the completion hook, so both run
            ' with the connection free for new commands.
            reader.Close()

            'test the count of collection and throw an exception if ThrowNoDataException is True
            If Me.Count = 0 AndAlso Me.ThrowNoDataException Then
                Throw New AvNoRecordsFoundException(_tableName)
            End If
            ' Runs only after a successful load, including an empty load when ThrowNoDataException
            ' is off.
            OnProcessReaderComplete()
            Return hasRows

        Catch ex As Exception
            Throw (ex)
        Finally
            reader.Close()
        End Try
    End Function

    ''' <summary>
    ''' Overload to add extra functionalities to the process reader method after reader is fully read
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub OnProcessReaderComplete()

    End Sub

    Protected Function FillDataAdapter(ByVal tableName As String, ByVal command As SQLCeCommand) As DataTable
        Dim oAdapter As SQLCeDataAdapter = New SQLCeDataAdapter(command)
        ' Fill opens and then closes the command's connection when it is closed, and leaves an
        ' already open one open.
        Dim tbl As DataTable = New DataTable(tableName)

        'Fill the table
        oAdapter.Fill(tbl)
        Return tbl

    End Function


    ''' <summary>
    ''' Gets the record count from the underlying table 
    ''' </summary>
    ''' <value>int value Count(*) from table</value>
    ''' <remarks> </remarks>
    Public ReadOnly Property RecordCount() As Integer
        Get
            ' Counts every row of the base table, so FilterClause and earlier searches do not
            ' narrow it. Each read runs a new query.
            Dim cmd As IDbCommand = PrepareTextCommand(String.Format("SELECT Count(*) FROM {0}", GetBaseTableName()))
            Return CType(cmd.ExecuteScalar(), Integer)
        End Get
    End Property

    Protected Function PrepareTextCommand(ByVal commandText As String) As IDbCommand
        Dim cmd As SQLCeCommand = New SQLCeCommand
        With cmd
            .CommandType = CommandType.Text
            .CommandText = commandText
            ' Reading ActiveConnection opens the connection when it is closed, so just building a
            ' command connects. The transaction is Nothing unless one was begun.
            .Connection = _server.ActiveConnection
            .Transaction = _server.ActiveTransaction
        End With
        Return cmd
    End Function

    ''' <summary>
    ''' Overload for a command created elsewhere. It is changed in place, replacing any text,
    ''' connection or transaction already set on it.
    ''' </summary>
    Protected Sub PrepareTextCommand(ByVal commandText As String, ByVal command As IDbCommand)
        With command
            .CommandType = CommandType.Text
            .CommandText = commandText
            .Connection = _server.ActiveConnection
            .Transaction = _server.ActiveTransaction
        End With
    End Sub

    ''' <summary>
    ''' General purpose loader for all sql command derived classes which need to populate its contents
    ''' through SQL commands.
    ''' </summary>
    ''' <param name="cmd"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Load(ByVal cmd As IDbCommand) As Boolean
        ' The command must come from SQL Server Compact, because its reader is cast to
        ' SqlCeDataReader.
        Dim dr As IDataReader = cmd.ExecuteReader
        Return ProcessReader(CType(dr, SQLCeDataReader))
    End Function
End Class
