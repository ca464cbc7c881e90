#Region " Imports "
Imports System.Data.SqlClient
Imports System.ComponentModel
#End Region
Namespace Data.Core
    ''' <summary>
    ''' Base class for collection of DataObjects
    ''' </summary>
    Public MustInherit Class BaseDataObjectCollection(Of T)
        Inherits BindingList(Of T)

#Region " Member Variables "
        Protected _server As ServerConnection
        Protected _tableName As String
        Protected _defaultOrderBy As String = String.Empty
        Protected _filterClause As String = String.Empty
        Protected _throwNoDataException As Boolean = False
        Protected _transactionOption As TransactionOption = TransactionOption.RequiresNew
#End Region

#Region " Constructors & Distructors "
        ''' <summary>
        ''' Create a new instance of BaseDataObjectCollection
        ''' </summary>
        ''' <param name="serverConnection">Instance of Data.Core.ServerConnection class</param>
        Public Sub New(ByVal serverConnection As ServerConnection)
            MyBase.New()
            _server = serverConnection
        End Sub
        ''' <summary>
        ''' Create a new instance of the BaseDataObjectCollection class
        ''' </summary>
        Public Sub New()
        End Sub
#End Region

#Region " Sort, Filter & Search "
        ''' <summary>
        ''' Gets or sets the default sort expression for the collection. 
        ''' </summary>
        Public Property OrderBy() As String
            Get
                Return _defaultOrderBy
            End Get
            Set(ByVal value As String)
                If value.Trim <> String.Empty Then
                    _defaultOrderBy = String.Format("Order By {0}", value)
                Else
                    _defaultOrderBy = String.Empty
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the current filter clause when executing filter operations  
        ''' </summary>
        Public Property FilterClause() As String
            Get
                Return _filterClause
            End Get
            Set(ByVal value As String)
                If value.Trim <> String.Empty Then
                    _filterClause = String.Format("Where {0}", value)
                Else
                    _filterClause = "WHERE 1=2"
                End If
            End Set
        End Property

        ''' <summary>
        ''' When set to true, this property throws an error when no rows found for any search, filter or select operation.
        ''' </summary>
        Public Property ThrowNoDataException() As Boolean
            Get
                Return _throwNoDataException
            End Get
            Set(ByVal value As Boolean)
                _throwNoDataException = value
            End Set
        End Property
#End Region

#Region " Methods "
        ''' <summary>
        ''' Begin a new database transaction when the TransactionOption is set to 'TransactionOption.RequiresNew'
        ''' </summary>
        ''' <remarks>
        ''' This method works in conjunction with other transactional methods '<seealso cref="CommitTran()">CommitTran()</seealso>', <seealso cref="RollBackTran()">RollBackTran()</seealso>
        ''' </remarks>
        Public Sub BeginTran()
            If _transactionOption = TransactionOption.RequiresNew Then
                _server.BeginTransaction()
            End If
        End Sub
        ''' <summary>
        ''' Rollback a database transaction when the TransactionOption is set to 'TransactionOption.RequiresNew'
        ''' </summary>
        ''' <remarks>
        ''' This method works in conjunction with other transactional methods '<seealso cref="CommitTran()">CommitTran()</seealso>', <seealso cref="BeginTran()">BeginTran()</seealso>
        ''' </remarks>
        Public Sub RollBackTran()
            If _transactionOption = TransactionOption.RequiresNew Then
                _server.Rollback()
            End If
        End Sub
        ''' <summary>
        ''' Close an open database connection when the TransactionOption is set to 'TransactionOption.RequiresNew'
        ''' </summary>
        ''' <remarks>
        ''' This method works in conjunction with other transactional methods '<seealso cref="BeginTran()">BeginTran()</seealso>', <seealso cref="CommitTran()">CommitTran()</seealso>, <seealso cref="RollBackTran()">RollBackTran()</seealso>
        ''' </remarks>
        Public Sub CloseConnection()
            If _transactionOption = TransactionOption.RequiresNew Then
                _server.Close()
            End If
        End Sub
        ''' <summary>
        ''' Opens a database connection when transactionOption is set to 'TransactionOption.RequiresNew'
        ''' </summary>
        Public Sub OpenConnection()
            If _transactionOption = TransactionOption.RequiresNew Then
                _server.Open()
            End If
        End Sub

        ''' <summary>
        ''' Commits the database transaction when the TransactionOption is set to 'TransactionOption.RequiresNew'
        ''' </summary>
        ''' <remarks>
        ''' This method works in conjunction with other transactional methods '<seealso cref="BeginTran()">BeginTran()</seealso>', <seealso cref="RollBackTran()">RollBackTran()</seealso>
        ''' </remarks>
        Public Sub CommitTran()
            If _transactionOption = TransactionOption.RequiresNew Then
                _server.Commit()
            End If
        End Sub

        ''' <summary>
        ''' Gets or sets a value that specifies how the instance states the behavior when executing any transactional operations(like Saving, Deleting etc.)
        ''' </summary>
        Public Property TransactionOption() As TransactionOption
            Get
                Return _transactionOption
            End Get
            Set(ByVal value As TransactionOption)
                _transactionOption = value
            End Set
        End Property

        ''' <summary>
        ''' Used internally, to validate the connection being used for any database access.
        ''' </summary>
        Protected Sub ValidateConnection()
            If _server Is Nothing Then
                Throw New ApplicationException("Active connection not set for this object")
            End If
        End Sub
#End Region

#Region " Search & Filter Functions "
        ''' <summary>
        ''' Filter objects of the collection
        ''' </summary>
        ''' <param name="field">field object representing the field that is being used for filtering</param>
        ''' <param name="value">string representation of the value</param>
        ''' <returns>Boolean 'true' when filter results are obtained, boolean 'false' when no objects are found</returns>
        Public Overridable Function Filter(ByVal field As DataField, ByVal value As String) As Boolean
            Dim selectCmdText As String = String.Format("SELECT * FROM {0} WHERE {1}", _
                                                            GetBaseTableName(), _
                                                            BuildWhereClause(field, value))
            Dim selectCmd As SqlCommand = CType(PrepareTextCommand(selectCmdText), SqlCommand)
            selectCmd = FinalizeFilterCommand(selectCmd)
            Return ProcessReader(selectCmd.ExecuteReader)
        End Function

        ''' <summary>
        ''' Applies the filter via the FilterClause property and returns True if the filter returns any records
        ''' </summary>
        Public Function ApplyFilter() As Boolean
            Dim selectCmdText As String = String.Format("Select * From {0} {1} {2}", _tableName, _filterClause, _defaultOrderBy)
            Dim selectCmd As SqlCommand = CType(PrepareTextCommand(selectCmdText), SqlCommand)
            Return ProcessReader(selectCmd.ExecuteReader)
        End Function

        Public Overridable Function FinalizeFilterCommand(ByVal cmd As SqlCommand) As SqlCommand
            Return cmd
        End Function

        ''' <summary>
        ''' Search objects of the collection
        ''' </summary>
        ''' <param name="field">field object representing the field that is being used for filtering</param>
        ''' <param name="value">string representation of the value</param>
        ''' <returns>Boolean 'true' when filter results are obtained, boolean 'false' when no objects are found</returns>
        Public Overridable Function [Search](ByVal field As DataField, ByVal value As String) As Boolean
            Dim selectCmdText As String = String.Format("SELECT * FROM {0} WHERE {1}", _
                                                           GetBaseTableName(), _
                                                           BuildWhereClause(field, value))
            Dim selectCmd As SqlCommand = CType(PrepareTextCommand(selectCmdText), SqlCommand)
            Return ProcessReader(selectCmd.ExecuteReader)
        End Function

        ''' <summary>
        ''' Search Records by Query object
        ''' </summary>
        ''' <param name="oQuery">Query object holding the search Filter Logic</param>
        ''' <returns>Boolean 'true' when filter results are obtained, boolean 'false' when no objects are found</returns>
        ''' <remarks>For the time being no joins</remarks>
        Public Overridable Function [Search](ByVal oQuery As Query) As Boolean
            Dim oFilterGroups As ArrayList = oQuery.Filters
            Dim selectCmdText As String = String.Format("SELECT * FROM {0} WHERE ", _
                                                            GetBaseTableName())
            Dim strWhereClause As String = String.Empty
            Dim OrClauses As New ArrayList
            For filterCount As Integer = 0 To oFilterGroups.Count - 1
                Dim FG As Filters = CType(oFilterGroups(filterCount), Filters)
                strWhereClause = ProcessFilters(FG)
                OrClauses.Add(String.Format("({0})", strWhereClause))
            Next
            strWhereClause = String.Join(" OR ", CType(OrClauses.ToArray(GetType(String)), String()))
            selectCmdText = String.Format("{0} {1}", selectCmdText, strWhereClause)
            Dim selectCmd As SqlCommand = CType(PrepareTextCommand(selectCmdText), SqlCommand)
            Return ProcessReader(selectCmd.ExecuteReader)
        End Function

        ''' <summary>
        ''' Search Records by Filters object
        ''' </summary>
        ''' <param name="searchFilters">Filters object holding the search Filter Logic</param>
        ''' <returns>Boolean 'true' when filter results are obtained, boolean 'false' when no objects are found</returns>
        ''' <remarks>For the time being no joins</remarks>
        Public Overridable Function [Search](ByVal searchFilters As Filters) As Boolean
            Dim oQuery As New Query
            oQuery.Filters.Add(searchFilters)
            Return [Search](oQuery)
        End Function


        ''' <summary>
        ''' Builds the where clause for the filters applied
        ''' </summary>
        Protected Function ProcessFilters(ByVal oFilters As Filters) As String
            Dim whereClause As String = String.Empty
            Dim FilterCount As Integer = oFilters.Count
            Dim iFilterIndex As Integer = 0
            Dim correctedClauses As New ArrayList
            Do Until iFilterIndex >= FilterCount
                Dim oFilter As Object = oFilters(iFilterIndex)
                If oFilter.GetType Is GetType(Filters) Then
                    whereClause = ProcessFilters(CType(oFilter, Filters))
                    iFilterIndex += 1
                    correctedClauses.Add(whereClause)
                Else
                    whereClause = String.Format("({0})", BuildFilterClause(CType(oFilter, Filter)))
                    correctedClauses.Add(whereClause)
                    iFilterIndex += 1
                End If
            Loop
            Dim correctFormattedWhereClause As String = String.Empty
            If correctedClauses.Count = 1 Then
                correctFormattedWhereClause = correctedClauses(0)
            Else
                For clauseCount As Integer = 0 To correctedClauses.Count - 1
                    correctFormattedWhereClause = String.Format("{0} {1}", correctFormattedWhereClause, correctedClauses(clauseCount))
                    If clauseCount + 1 < correctedClauses.Count Then
                        correctFormattedWhereClause = String.Format("{0} {1}", correctFormattedWhereClause, [Enum].GetName(GetType(LogicalOperator), oFilters.LogicalOperator))
                    Else
                        correctFormattedWhereClause = String.Format("({0})", correctFormattedWhereClause)
                    End If
                Next
            End If

            Return correctFormattedWhereClause
        End Function

        Protected Overridable Function GetBaseTableName() As String
            Return _tableName
        End Function

        ''' <summary>
        ''' Builds the logical condition for the where clause
        ''' </summary>
        Protected Function BuildFilterClause(ByVal field As Filter) As String
            Dim filterClause As String
            If field.FilterOperator = FilterOperator.None Or field.FilterOperator = FilterOperator.All Then
                field.FilterOperator = FilterOperator.IsEqualsTo
            End If
            If field.DataType Is GetType(String) Then
                filterClause = String.Format("{0} {1} '{2}'", _
                                                  field.FieldName, _
                                                  SqlComparisionOperator.GetKeyword(field.FilterOperator), _
                                                  Replace(field.Value, "'", "''"))
            ElseIf field.DataType Is GetType(Date) Then
                If field.FilterOperator <> FilterOperator.IsLike And field.FilterOperator <> FilterOperator.IsNotLike Then
                    filterClause = String.Format("{0} {1} '{2}'", _
                                                        field.FieldName, _
                                                        SqlComparisionOperator.GetKeyword(field.FilterOperator), _
                                                        Convert.ToDateTime(field.Value).ToString("yyyy-MM-dd"))
                Else
                    Throw New ApplicationException("Search functionality currently not supported on 'DATETIME' datatype for search operator 'LIKE'")
                End If
            Else
                filterClause = String.Format("{0} {1} {2}", _
                                                  field.FieldName, _
                                                  SqlComparisionOperator.GetKeyword(field.FilterOperator), _
                                                  FormatSqlValue(field.Value))
            End If
            Return filterClause
        End Function

        ''' <summary>
        ''' Formats a non-string value as a SQL literal: numbers are written as numbers, anything else as a quoted string
        ''' </summary>
        Private Shared Function FormatSqlValue(ByVal value As Object) As String
            Dim text As String = Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)
            Dim number As Decimal
            If Decimal.TryParse(text, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, number) Then
                Return number.ToString(Globalization.CultureInfo.InvariantCulture)
            End If
            Return String.Format("'{0}'", Replace(text, "'", "''"))
        End Function

        ''' <summary>
        ''' Return the search filter clause for the current collection 
        ''' </summary>
        ''' <param name="field">field object representing the field that is being used for filtering</param>
        ''' <param name="value">string representation of the value</param>
        ''' <returns>string representation of the where clause</returns>
        Protected Function BuildWhereClause(ByVal field As DataField, ByVal value As String) As String
            Dim whereClauseText As String
            If field.DataType Is GetType(String) Then
                whereClauseText = String.Format("{0} LIKE '{1}%'", _
                    field.FieldName, _
                    Replace(value, "'", "''"))
            ElseIf field.DataType Is GetType(Date) Then
                Throw New ApplicationException(String.Format("Search functionality currently not supported on this datatype '{0}'", field.DataType.FullName))
            Else
                whereClauseText = String.Format("{0} = {1}", _
                    field.FieldName, _
                    FormatSqlValue(value))
            End If
            Return whereClauseText
        End Function

        ''' <summary>
        ''' Reads from the IDataReader and populates the collection of DataObjects
        ''' </summary>
        ''' <exception cref="AvNoRecordsFoundException">When 'ThrowNoDataException' property is set to true and no objects are found for search, filter or select operation.</exception>
        Protected Function ProcessReader(ByVal reader As System.Data.SqlClient.SqlDataReader) As Boolean
            Try
                Dim recordsAvailable As Boolean = reader.HasRows
                Me.Clear()
                If (reader.HasRows) Then
                    While (reader.Read())
                        Dim newDataObject As Object = Me.AddNew
                        Dim dbObject As IPersistentObject = CType(newDataObject, IPersistentObject)
                        dbObject.DBServer = _server
                        dbObject.Populate(reader)
                    End While
                End If
                reader.Close()
                If Me.Count = 0 AndAlso ThrowNoDataException = True Then
                    Throw New AvNoRecordsFoundException(_tableName)
                End If
                OnProcessReaderComplete()
                Return recordsAvailable
            Catch ex As Exception
                If Not reader.IsClosed Then reader.Close()
                Throw ex
            End Try
        End Function

        Protected Overridable Sub OnProcessReaderComplete()
        End Sub
#End Region

#Region " Prepare Command Functions "
        ''' <summary>
        ''' Method to prepare command for Stored Procedure.
        ''' </summary>
        ''' <param name="commandText">Name of the SP to be called</param>
        ''' <returns>Command ready to call the required Stored
        ''' Procedure</returns>
        ''' <remarks>DO NOT CALL THIS FUNCTION IN CLIENT CODE</remarks>
        Protected Function PrepareSpCommand(ByVal commandText As String) As System.Data.IDbCommand
            Dim command As SqlClient.SqlCommand = New SqlClient.SqlCommand()
            command.CommandType = CommandType.StoredProcedure
            command.CommandText = commandText
            command.Connection = _server.ActiveConnection
            command.Transaction = _server.ActiveTransaction
            Return command
        End Function

        ''' <summary>
        ''' Method to fill a DataTable from a SqlCommand
        ''' </summary>
        ''' <param name="tableName">Name of the table to be returned.</param>
        ''' <param name="command">SqlCommand to fill the table</param>
        ''' <returns>A DataTable Object filled with the results.</returns>
        ''' <remarks>DO NOT CALL THIS FUNCTION IN CLIENT CODE</remarks>
        Protected Function FillDataAdapter(ByVal tableName As String, ByVal command As SqlClient.SqlCommand) As DataTable
            Dim da As New SqlClient.SqlDataAdapter(command)
            Dim tbl As New DataTable(tableName)
            da.Fill(tbl)
            Return tbl
        End Function

#End Region

#Region " Others "
        ''' <summary>
        ''' Returns the number of total records present in the table
        ''' </summary>
        Public ReadOnly Property RecordCount() As Integer
            Get
                Dim cmd As IDbCommand = PrepareTextCommand(String.Format("SELECT Count(*) FROM {0}", GetBaseTableName()))
                Return CInt(cmd.ExecuteScalar)
            End Get
        End Property

        ''' <summary>
        ''' Method to prepare command for SQL Text.
        ''' </summary>
        ''' <param name="commandText">Sql string to be used</param>
        ''' <returns>Command ready to call the required SqlText</returns>
        ''' <remarks>DO NOT CALL THIS FUNCTION IN CLIENT CODE</remarks>
        Protected Function PrepareTextCommand(ByVal commandText As String) As System.Data.IDbCommand
            Dim command As SqlClient.SqlCommand = New SqlClient.SqlCommand()
            command.CommandType = CommandType.Text
            command.CommandText = commandText
            command.Connection = _server.ActiveConnection
            command.Transaction = _server.ActiveTransaction
            Return command
        End Function

        Protected Sub PrepareTextCommand(ByVal commandText As String, ByVal command As System.Data.IDbCommand)
            command.CommandType = CommandType.Text
            command.CommandText = commandText
            command.Connection = _server.ActiveConnection
            command.Transaction = _server.ActiveTransaction
        End Sub

        ''' <summary>
        ''' Runs the query specified in the command and populates the collection
        ''' </summary>
        Public Function Load(ByVal cmd As IDbCommand) As Boolean
            Dim oReader As IDataReader = cmd.ExecuteReader
            Return ProcessReader(CType(oReader, SqlDataReader))
        End Function
#End Region

    End Class
End Namespace
