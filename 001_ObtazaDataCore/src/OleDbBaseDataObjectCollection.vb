Imports System.Data
Imports System.Data.OleDb
Imports System.ComponentModel
Imports System.Security.Permissions

''' <summary>
''' Base for BindingList collections loaded from an OleDb table: subclasses supply the table name
''' and item type, and each select path here builds SQL text, runs it on the server connection and
''' loads the rows through ProcessReader.
''' </summary>
Public MustInherit Class OleDbBaseDataObjectCollection(Of T)
    Inherits BindingList(Of T)

    ''' <summary>
    ''' Connection wrapper: commands take its active connection and transaction, and each loaded
    ''' item receives it as DBServer.
    ''' </summary>
    Protected _server As OleDbServerConnection
    ''' <summary>
    ''' Not assigned in this class; subclasses set it, and GetBaseTableName returns it by default.
    ''' </summary>
    Protected _tableName As String
    ''' <summary>
    ''' These two fields hold full clause text, keyword included, built by the OrderBy and
    ''' FilterClause setters; ApplyFilter appends both after the table name.
    ''' </summary>
    Protected _defaultOrderBy As String = String.Empty
    Protected _filterClause As String = String.Empty
    Protected _throwNoDataException As Boolean = False
    ''' <summary>
    ''' With the default RequiresNew, the connection and transaction methods below act on _server;
    ''' any other option turns them into no-ops.
    ''' </summary>
    Protected _transactionOption As TransactionOption = TransactionOption.RequiresNew
    ''' <summary>
    ''' Creates a new instance of the collection using the specified connection
    ''' </summary>
    ''' <param name="serverConnection"></param>
    ''' <remarks></remarks>
    Public Sub New(serverConnection As OleDbServerConnection)
        _server = serverConnection
    End Sub
    ''' <summary>
    ''' Creates a new instance of the collection without a connection
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

    End Sub

    Public Property OrderBy() As String
        Get
            Return _defaultOrderBy
        End Get
        Set(ByVal value As String)

            ' A blank or whitespace value clears ordering; otherwise the keyword is added, e.g.
            ' "Name DESC" is stored as "Order By Name DESC".
            If Not value.Trim = String.Empty Then
                _defaultOrderBy = String.Format("Order By {0}", value)
            Else

                _defaultOrderBy = String.Empty
            End If
        End Set
    End Property
    Public Property FilterClause() As String
        Get
            Return _filterClause
        End Get
        Set(ByVal value As String)

            ' Unlike OrderBy, a blank value does not remove filtering but makes ApplyFilter return
            ' an empty result. Example: "Age > 30" is stored as "Where Age > 30".
            If Not value.Trim = String.Empty Then
                _filterClause = String.Format("Where {0}", value)
            Else

                _filterClause = "WHERE 1=2" 'always return 0 records
            End If
        End Set
    End Property

    ''' <summary>
    ''' When true, ProcessReader throws AvNoRecordsFoundException if a load leaves the collection
    ''' empty.
    ''' </summary>
    Public Property ThrowNoDataException As Boolean
        Get
            Return _throwNoDataException
        End Get
        Set(value As Boolean)
            _throwNoDataException = value
        End Set
    End Property
    ''' <summary>
    ''' Begin a transaction on the server connection
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub BeginTran()
        If _transactionOption = TransactionOption.RequiresNew Then
            _server.BeginTransaction()
        End If
    End Sub
    ''' <summary>
    ''' Rollback all changes made to the data from the time the transaction 
    ''' was started
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RollBackTran()
        If _transactionOption = TransactionOption.RequiresNew Then
            _server.Rollback()
        End If
    End Sub
    ''' <summary>
    ''' Close connection without affecting 
    ''' previously committed changes
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CloseConnection()
        If _transactionOption = TransactionOption.RequiresNew Then
            _server.Close()
        End If
    End Sub
    ''' <summary>
    ''' Open connection to SQL server
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub OpenConnection()
        If _transactionOption = TransactionOption.RequiresNew Then
            _server.Open()
        End If
    End Sub
    ''' <summary>
    ''' Commit changes made to the data from the time the
    ''' transaction was started
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CommitTran()
        If _transactionOption = TransactionOption.RequiresNew Then
            _server.Commit()
        End If
    End Sub
    ''' <summary>
    ''' Transaction option for BO object, this is used in Begin and Commit/Rollback
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TransactionOption() As TransactionOption
        Get
            Return _transactionOption
        End Get
        Set(ByVal value As TransactionOption)
            _transactionOption = value
        End Set
    End Property
    ''' <summary>
    ''' Makes sure connection is set for this object
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub ValidateConnection()
        ' The parameterless constructor leaves _server as Nothing, so this guard raises an error
        ' before any command tries to use it.
        If _server Is Nothing Then
            Throw New ApplicationException("Active connection not set for this object")
        End If
    End Sub

    ''' <summary>
    ''' Builds the same SQL as Search(field, value), but passes the command through
    ''' FinalizeFilterCommand before running it, so a subclass can alter or replace the command.
    ''' </summary>
    Public Overridable Function Filter(
                       ByVal field As DataField,
                       ByVal value As String) As Boolean

        Dim sqlQuery As String
        Dim cmd As OleDbCommand

        ' build select query
        sqlQuery = String.Format("SELECT * FROM {0} WHERE {1}",
                Me.GetBaseTableName(), Me.BuildWhereClause(field, value))

        cmd = PrepareTextCommand(sqlQuery)

        cmd = Me.FinalizeFilterCommand(cmd)

        ' Replaces the collection contents with the rows read and returns whether any row came
        ' back.
        Return ProcessReader(cmd.ExecuteReader)

    End Function

    ''' <summary>
    ''' Uses _tableName directly rather than GetBaseTableName, followed by the stored filter and
    ''' order clauses. Before FilterClause is ever set the filter text is empty, so every row is
    ''' selected.
    ''' </summary>
    Public Function ApplyFilter() As Boolean

        Dim cmd As OleDbCommand

        cmd = PrepareTextCommand(String.Format("Select * From {0} {1} {2}",
                                 _tableName,
                                 _filterClause,
                                 _defaultOrderBy))

        Return ProcessReader(cmd.ExecuteReader)

    End Function

    ''' <summary>
    ''' Hook for subclasses; the base version returns the command unchanged.
    ''' </summary>
    Public Overridable Function FinalizeFilterCommand(cmd As OleDbCommand) As OleDbCommand
        Return cmd
    End Function

    ''' <summary>
    ''' Example: a string field Name with value "Sm" selects rows where Name LIKE 'Sm%', while a
    ''' numeric field with "5" selects rows equal to 5.
    ''' </summary>
    Public Overridable Function Search(
                             ByVal field As DataField,
                             ByVal value As String) As Boolean

        Dim strSQL As String
        Dim Cmd As OleDbCommand

        strSQL = String.Format("SELECT * FROM {0} WHERE {1}",
                Me.GetBaseTableName(), Me.BuildWhereClause(field, value))

        Cmd = PrepareTextCommand(strSQL)

        Return ProcessReader(Cmd.ExecuteReader())

    End Function
    ''' <summary>
    ''' ProcessFilters turns the whole filter tree into the condition text placed after WHERE.
    ''' </summary>
    Public Overridable Function Search(ByVal oQuery As Query) As Boolean
        Dim aryParameters As ArrayList
        Dim Cmd As OleDbCommand

        Dim strSQL As String = String.Format("SELECT * FROM {0} WHERE ", Me.GetBaseTableName())
        Dim strSearch As String = String.Empty
        aryParameters = New ArrayList

        ' The query's filter groups are joined by its own operator, as any nested group is.
        strSearch = Me.ProcessFilters(oQuery.Filters)

        strSQL = String.Format("{0} {1}", strSQL, strSearch)
        Cmd = PrepareTextCommand(strSQL)
        Return ProcessReader(Cmd.ExecuteReader())
    End Function

    ''' <summary>
    ''' The new Query's top-level group then holds only this one group, so ProcessFilters returns
    ''' that group's text without adding an outer operator.
    ''' </summary>
    Public Overridable Function Search(searchFilters As Filters) As Boolean
        Dim searchQuery As New Query
        searchQuery.Filters.Add(searchFilters)
        Return Search(searchQuery)
    End Function


    ''' <summary>
    ''' Turns a filter group into SQL recursively: each Filter becomes a parenthesised clause, each
    ''' nested group its own string, and the pieces are joined with the name of the group's
    ''' LogicalOperator. Only an item whose runtime type is exactly Filters is recursed into; any
    ''' other item is cast to Filter.
    ''' </summary>
    Protected Function ProcessFilters(oFilters As Filters) As String
        Dim strSearch As String = String.Empty
        Dim iFilterCount As Integer = oFilters.Count
        Dim i As Integer = 0
        Dim clauses As New ArrayList
        Dim strSearchClause As String
        While i < iFilterCount
            Dim oFilterItem As Object = oFilters.Item(i)

            If oFilterItem.GetType() Is GetType(Filters) Then
                strSearch = Me.ProcessFilters(CType(oFilterItem, Filters))
                i = i + 1
                clauses.Add(strSearch)
            Else
                strSearch = String.Format("({0})", Me.BuildFilterClause(CType(oFilterItem, Filter)))
                clauses.Add(strSearch)
                i = i + 1
            End If
        End While

        strSearchClause = String.Empty
        ' A single piece is returned without extra parentheses; zero pieces give an empty string.
        If clauses.Count = 1 Then
            strSearchClause = clauses(0)
        Else
            ' Example: pieces "(A = 1)" and "(B = 2)" under And build up to " (A = 1) And (B =
            ' 2)", and the last step wraps that as "( (A = 1) And (B = 2))".
            For j As Integer = 0 To clauses.Count - 1
                strSearchClause = String.Format("{0} {1}", strSearchClause, clauses(j))
                If j + 1 < clauses.Count Then
                    strSearchClause = String.Format("{0} {1}", strSearchClause, [Enum].GetName(GetType(LogicalOperator), oFilters.LogicalOperator))
                Else
                    strSearchClause = String.Format("({0})", strSearchClause)
                End If
            Next
        End If

        Return strSearchClause
    End Function

    ''' <summary>
    ''' Overridable so a subclass can point Filter, Search and RecordCount at a different table or
    ''' view than _tableName.
    ''' </summary>
    Protected Overridable Function GetBaseTableName() As String
        'Return the base table name for select queries
        Return _tableName
    End Function

    Protected Function BuildFilterClause(field As Filter) As String
        Dim where As String
        'if no filter operator is specified then we want results which are 
        'equalTo the specified value - "IsEqualsTo"

        If field.FilterOperator = FilterOperator.None Or field.FilterOperator = FilterOperator.All Then
            field.FilterOperator = FilterOperator.IsEqualsTo
        End If

        ' Strings are quoted with embedded quotes doubled, e.g. O'Neil becomes 'O''Neil'.
        If field.DataType Is GetType(String) Then
            where = String.Format("{0} {1} '{2}'",
                                  field.FieldName,
                                  SqlComparisionOperator.GetKeyword(field.FilterOperator),
                                  Replace(field.Value, "'", "''"))
        ElseIf field.DataType Is GetType(DateTime) Then

            ' Dates are compared by day only: the value is written as yyyy-MM-dd, so any time part
            ' is dropped, and LIKE and NOT LIKE are refused.
            If Not (field.FilterOperator = FilterOperator.IsLike) And
                Not (field.FilterOperator = FilterOperator.IsNotLike) Then

                where = String.Format("{0} {1} '{2}'",
                                      field.FieldName,
                                      SqlComparisionOperator.GetKeyword(field.FilterOperator),
                                      Convert.ToDateTime(field.Value).ToString("yyyy-MM-dd"))

            Else
                Throw New ApplicationException("Search functionality currently not supported " & _
                                               "on 'DATETIME' datatype for search operator 'LIKE'")

            End If


        Else
            ' All other types are written unquoted through FormatValueLiteral.
            where = String.Format("{0} {1} {2}",
                                  field.FieldName,
                                  SqlComparisionOperator.GetKeyword(field.FilterOperator),
                                  FormatValueLiteral(field.Value, field.DataType))
        End If

        Return where
    End Function

    ''' <summary>
    ''' Parses in the current culture but prints in the invariant culture, so numbers reach SQL with
    ''' a period as the decimal separator. Example: under a comma-decimal culture, "1,5" for Decimal
    ''' becomes 1.5 and is written as "1.5".
    ''' </summary>
    Private Shared Function FormatValueLiteral(ByVal value As Object, ByVal dataType As Type) As String
        ' Nullable types are unwrapped and enums reduced to their underlying integer type, so an
        ' enum value is written as its number.
        Dim targetType As Type = If(System.Nullable.GetUnderlyingType(dataType), dataType)
        If targetType.IsEnum Then targetType = [Enum].GetUnderlyingType(targetType)
        Dim converted As Object = Convert.ChangeType(value, targetType, System.Globalization.CultureInfo.CurrentCulture)
        ' Boolean does not implement IFormattable, so it is written as True or False.
        If TypeOf converted Is Boolean Then Return converted.ToString()
        Dim formattable As IFormattable = TryCast(converted, IFormattable)
        ' Any other converted value that cannot be formatted is rejected with an ArgumentException
        ' naming the requested type.
        If formattable Is Nothing Then
            Throw New ArgumentException(String.Format("Value is not valid for datatype '{0}'", dataType.FullName))
        End If
        Return formattable.ToString(Nothing, System.Globalization.CultureInfo.InvariantCulture)
    End Function


    ''' <summary>
    ''' Quick-search condition: strings match by prefix with quotes doubled, dates are refused, and
    ''' other types must equal the value as written by FormatValueLiteral.
    ''' </summary>
    Protected Function BuildWhereClause(ByVal field As DataField,
                            ByVal value As String) As String

        Dim where As String

        If field.DataType Is GetType(String) Then

            where = String.Format("{0} LIKE '{1}%'", field.FieldName, Replace(value, "'", "''"))

        Else

            If field.DataType Is GetType(DateTime) Then

                Throw New ApplicationException(String.Format("Search functionality currently " & _
                                            "not supported on this datatype '{0}'", field.DataType.FullName))

            End If

            where = String.Format("{0} = {1}", field.FieldName, FormatValueLiteral(value, field.DataType))

        End If

        Return where
    End Function

    ''' <summary>
    ''' Process a data reader and update this collection
    ''' </summary>
    ''' <param name="reader"></param>
    ''' <remarks></remarks>
    Protected Function ProcessReader(ByVal reader As OleDbDataReader) As Boolean
        Try
            ' Captured before reading, so the return value reports whether the query produced
            ' rows, not the final Count.
            Dim hasRows As Boolean = reader.HasRows
            ' Cleared before loading, so an empty result also empties the collection.
            Me.Clear()

            If reader.HasRows Then
                Do While reader.Read
                    'Populate the BO object
                    Dim itm As Object = Me.AddNew
                    Dim item = CType(itm, IOleDbPersistentObject)
                    ' Each item is given the collection's server before it reads its values from
                    ' the reader's current row.
                    item.DBServer = _server
                    item.Populate(reader)
                Loop
            End If

            reader.Close()

            ' Checked after the reader is closed; the exception replaces the normal return and
            ' skips OnProcessReaderComplete.
            If Me.Count = 0 AndAlso ThrowNoDataException Then
                Throw New AvNoRecordsFoundException(_tableName)
            End If

            OnProcessReaderComplete()

            Return hasRows
        Catch ex As Exception
            Throw ex
        Finally
            ' Closes the reader when an exception left it open; on the normal path it is already
            ' closed.
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
        End Try
    End Function

    ''' <summary>
    ''' Hook that runs after a successful load; the base version does nothing.
    ''' </summary>
    Protected Overridable Sub OnProcessReaderComplete()

    End Sub

    Protected Function FillDataAdapter(ByVal tableName As String, ByVal command As OleDbCommand) As DataTable

        ' Fills a new DataTable named tableName from the command and leaves this collection
        ' untouched.
        Dim da As New OleDbDataAdapter(command)
        Dim dt As New DataTable(tableName)
        da.Fill(dt)

        Return dt

    End Function

    Public ReadOnly Property RecordCount As Integer
        Get
            Dim cmd As IDbCommand

            ' Counts every row of the base table, ignoring FilterClause and the loaded items, and
            ' queries the database each time it is read.
            cmd = PrepareTextCommand(String.Format("SELECT Count(*) FROM {0}", Me.GetBaseTableName))
            Return CInt(cmd.ExecuteScalar)
        End Get
    End Property

    Protected Function PrepareTextCommand(ByVal commandText As String) As IDbCommand

        Dim cmd As New OleDbCommand

        cmd.CommandType = CommandType.Text
        cmd.CommandText = commandText
        ' The casts require the server's active connection and transaction to be OleDb objects; a
        ' Nothing transaction stays Nothing, and the command then runs outside any transaction.
        cmd.Connection = CType(_server.ActiveConnection, OleDb.OleDbConnection)
        cmd.Transaction = CType(_server.ActiveTransaction, OleDb.OleDbTransaction)

        Return cmd

    End Function

    ''' <summary>
    ''' Configures a command the caller created, in place, with the same connection and transaction
    ''' as the function overload.
    ''' </summary>
    Protected Sub PrepareTextCommand(ByVal commandText As String, ByVal command As IDbCommand)

        command.CommandType = CommandType.Text
        command.CommandText = commandText
        command.Connection = CType(_server.ActiveConnection, IDbConnection)
        command.Transaction = CType(_server.ActiveTransaction, IDbTransaction)

    End Sub
    ''' <summary>
    ''' Perform a select query on the underlying table based on the "SqlID" and populate the collection with the result set of the select query
    ''' </summary>
    ''' <param name="cmd">an instance of IDBCommand</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function Load(ByVal cmd As IDbCommand) As Boolean
        Dim reader As IDataReader
        ' The reader must be an OleDbDataReader, or the cast passing it to ProcessReader fails.
        reader = cmd.ExecuteReader
        Return ProcessReader(CType(reader, OleDbDataReader))
    End Function
End Class
