Imports System.Data.SqlClient

Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
''' <summary>
''' Wraps one shared connection and at most one transaction, and all Execute methods run on that
''' connection. Not thread safe.
''' </summary>
Public Class ServerConnection
    Private _activeConnection As Common.DbConnection
    Private _connectionString As String
    Private _sqlConnection As Common.DbConnection
    Private _activeTransaction As Common.DbTransaction
    Private _transactionActive As Boolean = False
    Public Shared DefaultPassword As String = "<default-password>"

    Sub New()
        _activeConnection = New SqlConnection
        _sqlConnection = New SqlConnection
    End Sub
    Public Property ConnectionString() As String
        Get
            Return _connectionString
        End Get
        Set(ByVal value As String)
            _connectionString = value
        End Set
    End Property

    ''' <summary>
    ''' Starts a database transaction. Before this method is called, all statements will be auto-committed
    ''' to the database.
    ''' Once this method is called, no changes will be committed to the database until Commit() is called.
    ''' All changes could be reverted to previous state by calling Rollback()
    ''' </summary>
    ''' <remarks>This method is not thread safe.
    ''' Do not attempt to perform transaction based operations from multiple threads.
    ''' This is because transation instance is shared among all calling threads.
    ''' </remarks>
    Public Sub BeginTransaction()
        Open()
        ' A call while a transaction is active reuses it instead of nesting. One Commit or
        ' Rollback ends it for every caller.
        If _transactionActive = False Then
            _activeTransaction = _activeConnection.BeginTransaction
        End If
        _transactionActive = True
    End Sub
    Public ReadOnly Property IsTransactionActive() As Boolean
        Get
            Return _transactionActive
        End Get
    End Property
    ''' <summary>
    ''' Rollback the transation if any is opened. and closes the transation.
    ''' Reverts the changes made to the database by rolling back to original state.
    ''' </summary>
    ''' <remarks>This method is not thread safe</remarks>
    Public Sub Rollback()
        If Not _activeTransaction Is Nothing Then
            _activeTransaction.Rollback()
        End If
        ' Cleared even when no transaction object exists. Commit and Rollback can be called with
        ' nothing active; they then only reset the flag.
        _activeTransaction = Nothing
        _transactionActive = False
    End Sub
    ''' <summary>
    ''' Commits all the changes made to the database since BeginTransaction() was called and
    ''' closes the transaction
    ''' </summary>
    ''' <remarks>This method is not thread safe</remarks>
    Public Sub Commit()
        If Not _activeTransaction Is Nothing Then
            _activeTransaction.Commit()
        End If
        _activeTransaction = Nothing
        _transactionActive = False
    End Sub
    ''' <summary>
    ''' Opens a separate connection from ConnectionString. It is not part of the active transaction,
    ''' and the caller owns and must close it.
    ''' </summary>
    Public Function GetNewConnection() As Common.DbConnection
        Dim newConnection As New SqlConnection(_connectionString)
        newConnection.Open()
        Return newConnection
    End Function
    ''' <summary>
    ''' Setting this does not change IsTransactionActive.
    ''' </summary>
    Public Property ActiveTransaction() As SqlTransaction
        Get
            Return CType(_activeTransaction, SqlTransaction)
        End Get
        Set(ByVal value As SqlTransaction)
            _activeTransaction = value
        End Set
    End Property
    Public Property ActiveConnection() As Common.DbConnection
        Get
            ' Reading the property opens the connection, so a plain read can throw
            ' ApplicationException.
            Open()
            Return Me._activeConnection
        End Get
        Set(ByVal value As Common.DbConnection)
            _activeConnection = value
        End Set
    End Property
    Public Sub Open()
        ' The string is copied only while the connection has none. Changing ConnectionString
        ' afterwards does not affect the active connection.
        If _activeConnection.ConnectionString = String.Empty Then
            _activeConnection.ConnectionString = _connectionString
        End If
        ' Only a Closed connection is opened. Other states, such as Broken, are left as they are.
        If _activeConnection.State = ConnectionState.Closed Then
            Try
                _activeConnection.Open()
            Catch ex As Exception
                ' Any open failure becomes an ApplicationException carrying only the original
                ' message text. The inner exception is not attached.
                Dim Message As String = "Following error occured while opening connection to specified server, {0}"
                Throw New ApplicationException(String.Format(Message, ex.Message))
            End Try

        End If
    End Sub
    Public Sub Close()
        If _activeConnection.State = ConnectionState.Open Then _activeConnection.Close()
    End Sub
    ''' <summary>
    ''' Creates new data set from given Sql string 
    ''' </summary>
    ''' <returns>New dataset</returns>
    Public Function ExecuteAndReturnDataSet(ByVal sqlString As String) As DataSet

        Open()
        Dim oDataSet As New DataSet
        Dim oAdapter As New SqlDataAdapter
        Dim oComm As New SqlCommand(sqlString, Me.ActiveConnection, Me.ActiveTransaction)
        oComm.CommandType = CommandType.Text
        oAdapter.SelectCommand = oComm
        ' The rows land in a table named "Table1" inside the new DataSet.
        oAdapter.Fill(oDataSet, "Table1")
        Return oDataSet

    End Function
    'gets data with a given sql string
    Public Function ExecuteAndReturnTable(ByVal sqlString As String) As DataTable

        Open()
        Dim dataTableResult As New DataTable
        Dim oAdapter As New SqlDataAdapter
        Dim comm As New SqlCommand(sqlString, Me.ActiveConnection, Me.ActiveTransaction)
        comm.CommandType = CommandType.Text
        oAdapter.SelectCommand = comm
        oAdapter.Fill(dataTableResult)
        Return dataTableResult

    End Function

    Public Function ExecuteAndReturnReader(ByVal sqlString As String) As SqlDataReader
        Open()
        Dim oComm As New SqlCommand(sqlString, Me.ActiveConnection, Me.ActiveTransaction)
        ' The reader stays open on the shared connection. The caller must close it before another
        ' command uses the connection, unless the connection string enables multiple active result
        ' sets.
        Return oComm.ExecuteReader
    End Function

    'executes a stored procedure
    <Obsolete("This method is now obsolete.Please use ExecuteProcAndReturnReader", False)> _
    Public Function ExecuteSP(ByVal storedProcedureName As String) As SqlDataReader
        Open()
        Dim comm As New SqlCommand()
        comm.CommandType = CommandType.StoredProcedure
        comm.CommandText = storedProcedureName
        comm.Connection = CType(Me._activeConnection, SqlConnection)
        comm.Transaction = CType(_activeTransaction, SqlClient.SqlTransaction)
        Return comm.ExecuteReader
    End Function


    Public Function ExecuteProcAndReturnReader(ByVal storedProcedureName As String) As SqlDataReader
        Open()
        Dim comm As New SqlCommand()
        comm.CommandType = CommandType.StoredProcedure
        comm.CommandText = storedProcedureName
        comm.Connection = CType(Me._activeConnection, SqlConnection)
        ' Passes the current transaction, or Nothing when none is active, so the procedure runs
        ' inside any open transaction.
        comm.Transaction = CType(_activeTransaction, SqlClient.SqlTransaction)
        Return comm.ExecuteReader
    End Function

    ''' <summary>
    ''' Execute given Sql command and return the reader
    ''' </summary>
    Public Function ExecuteCommandAndReturnReader(ByVal cmd As SqlCommand) As SqlDataReader
        Open()
        ' The caller's connection is replaced by the shared one. The command's Transaction is left
        ' as the caller set it.
        cmd.Connection = CType(_activeConnection, SqlConnection)
        Return cmd.ExecuteReader
    End Function

    ''' <summary>
    ''' Executes given Sql command and return data as DataTable
    ''' </summary>
    ''' <param name="cmd">Sql Command to be executed</param>
    ''' <returns>Datatable created from result of the sql command</returns>
    Public Function ExecuteCommandAndReturnTable(ByVal cmd As SqlCommand) As DataTable
        Open()
        ' The adapter keeps a reference to the command, so setting Connection after creating the
        ' adapter still takes effect.
        Dim dataAdapter As New SqlDataAdapter(cmd)
        cmd.Connection = CType(_activeConnection, SqlConnection)
        Dim table As New DataTable
        dataAdapter.Fill(table)
        Return table
    End Function

    Public Function ExecuteNonQuery(ByVal sqlString As String) As Integer
        Open()
        Dim comm As New SqlCommand(sqlString, Me.ActiveConnection, Me.ActiveTransaction)
        comm.CommandType = CommandType.Text
        Return comm.ExecuteNonQuery
    End Function

    Public Shared Function BuildConnectionString(ByVal serverName As String, ByVal databaseName As String, ByVal userName As String, ByVal password As String) As String
        ' Values are inserted verbatim, so a value containing ';' changes how the string is
        ' parsed. Persist Security Info=True keeps the password readable in ConnectionString after
        ' the connection opens.
        Return String.Format("Data Source={0};Initial Catalog={1};Persist Security Info=True;User ID={2};Password={3}", serverName, databaseName, userName, password)

    End Function


    Public Function GetServerInstances()
        Dim app As New Microsoft.SqlServer.Management.Smo.SmoApplication

        ' SMO returns a DataTable, and SQLServerInstances reads its columns by position.
        Dim list As DataTable = SmoApplication.EnumAvailableSqlServers
        Return New SQLServerInstances(Of SQLServerInstance)(list)
    End Function

End Class
