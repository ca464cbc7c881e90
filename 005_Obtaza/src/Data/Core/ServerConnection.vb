' Wraps one SQL Server connection and at most one open transaction, and runs text queries, stored
' procedures and prepared commands against them. The connection string is applied to the
' connection lazily on the first Open, and the Execute methods and the ActiveConnection getter all
' call Open first. Once BeginTransaction has run, commands built here carry that transaction until
' Commit or Rollback clears it. Static helpers build connection strings and list SQL Server
' instances visible on the network.
Imports System.Data.Common

Namespace Data.Core
    Public Class ServerConnection

        Private _activeConnection As DbConnection
        Private _connectionString As String
        Private _sqlConnection As DbConnection
        Private _activeTransaction As DbTransaction

        Public Property ConnectionString() As String
            Get
                Return _connectionString
            End Get
            Set(ByVal value As String)
                _connectionString = value
            End Set
        End Property

        ''' <summary>
        ''' Both connections start with no connection string; Open copies ConnectionString in later.
        ''' </summary>
        Public Sub New()

            ' instantiate a new connection
            _activeConnection = New SqlClient.SqlConnection()
            _sqlConnection = New SqlClient.SqlConnection()

        End Sub


        ''' <summary>
        ''' Opens the connection if needed and starts a transaction only if none is active, so
        ''' nested calls share the first transaction and the first Commit or Rollback ends it.
        ''' </summary>
        Public Sub BeginTransaction()

            Me.Open()

            If _transactionActive = False Then
                _activeTransaction = _activeConnection.BeginTransaction()
            End If

            _transactionActive = True

        End Sub

        Public ReadOnly Property IsTransactionActive() As Boolean
            Get
                Return _transactionActive
            End Get
        End Property

        ''' <summary>
        ''' Clears the transaction and flag even when no transaction exists, so it can be called
        ''' unconditionally.
        ''' </summary>
        Public Sub Rollback()

            If _activeTransaction IsNot Nothing Then
                _activeTransaction.Rollback()
            End If

            _activeTransaction = Nothing
            _transactionActive = False

        End Sub

        Public Sub Commit()

            If _activeTransaction IsNot Nothing Then
                _activeTransaction.Commit()
            End If

            _activeTransaction = Nothing
            _transactionActive = False

        End Sub

        ''' <summary>
        ''' Returned already open and not tracked here, so Close, Commit and Rollback on this
        ''' instance do not affect it.
        ''' </summary>
        Public Function GetNewConnection() As DbConnection
            ' to create an independant connection based on a server
            Dim oConnection As New SqlClient.SqlConnection(_connectionString)
            oConnection.Open()
            Return oConnection
        End Function

        Public Property ActiveTransaction() As SqlClient.SqlTransaction
            Get
                Return _activeTransaction
            End Get
            Set(ByVal value As SqlClient.SqlTransaction)
                _activeTransaction = value
            End Set
        End Property

        ''' <summary>
        ''' Reading this opens the connection as a side effect.
        ''' </summary>
        Public Property ActiveConnection() As DbConnection
            Get
                Open()
                Return _activeConnection
            End Get
            Set(ByVal value As DbConnection)
                _activeConnection = value
            End Set
        End Property

        Public Shared DefaultPassword As String = "<default-password>"


        Private _transactionActive As Boolean = False


        ''' <summary>
        ''' The connection string is copied only while the connection's own string is empty, so
        ''' later changes to ConnectionString do not reach an already configured connection.
        ''' </summary>
        Public Sub Open()

            If _activeConnection.ConnectionString = String.Empty Then
                _activeConnection.ConnectionString = _connectionString
            End If

            If _activeConnection.State = ConnectionState.Closed Then
                Try
                    _activeConnection.Open()
                Catch ex As Exception
                    ' Open failures are rethrown as ApplicationException with the original message
                    ' embedded.
                    Throw New ApplicationException(String.Format("Following error occured while opening connection to specified server, {0}", ex.Message))
                End Try
            End If

        End Sub

        ''' <summary>
        ''' Leaves the transaction field and flag untouched.
        ''' </summary>
        Public Sub Close()

            If _activeConnection.State = ConnectionState.Open Then
                _activeConnection.Close()
            End If

        End Sub
        ''' <summary>
        ''' The result lands in a table named Table1 inside the returned DataSet.
        ''' </summary>
        Public Function ExecuteAndReturnDataSet(ByVal sqlString As String) As DataSet

            Open()

            Dim dataSet As New DataSet()
            Dim sqlDataAdapter As New SqlClient.SqlDataAdapter()
            Dim sqlCommand As New SqlClient.SqlCommand(sqlString, ActiveConnection, ActiveTransaction)

            sqlCommand.CommandType = CommandType.Text
            sqlDataAdapter.SelectCommand = sqlCommand
            sqlDataAdapter.Fill(dataSet, "Table1")

            Return dataSet

        End Function

        Public Function ExecuteAndReturnTable(ByVal sqlString As String) As DataTable

            Open()

            Dim dataTable As New DataTable()

            Dim sqlDataAdapter As New SqlClient.SqlDataAdapter()
            Dim sqlCommand As New SqlClient.SqlCommand(sqlString, ActiveConnection, ActiveTransaction)

            sqlCommand.CommandType = CommandType.Text
            sqlDataAdapter.SelectCommand = sqlCommand
            sqlDataAdapter.Fill(dataTable)

            Return dataTable

        End Function

        ''' <summary>
        ''' The reader holds the connection busy; it must be closed before running other commands on
        ''' the same connection.
        ''' </summary>
        Public Function ExecuteAndReturnReader(ByVal sqlString As String) As SqlClient.SqlDataReader
            Open()
            Dim sqlCommand As New SqlClient.SqlCommand(sqlString, ActiveConnection, ActiveTransaction)
            Return sqlCommand.ExecuteReader()
        End Function

        <Obsolete("This method is now obsolete.Please use ExecuteProcAndReturnReader", False)> _
        Public Function ExecuteSP(ByVal storedProcedureName As String) As SqlClient.SqlDataReader
            Open()
            Dim sqlCommand As New SqlClient.SqlCommand()
            sqlCommand.CommandType = CommandType.StoredProcedure
            sqlCommand.CommandText = storedProcedureName
            sqlCommand.Connection = _activeConnection
            sqlCommand.Transaction = _activeTransaction
            Return sqlCommand.ExecuteReader()
        End Function

        Public Function ExecuteProcAndReturnReader(ByVal storedProcedureName As String) As SqlClient.SqlDataReader
            Open()
            Dim sqlCommand As New SqlClient.SqlCommand()
            sqlCommand.CommandType = CommandType.StoredProcedure
            sqlCommand.CommandText = storedProcedureName
            sqlCommand.Connection = _activeConnection
            sqlCommand.Transaction = _activeTransaction
            Return sqlCommand.ExecuteReader()
        End Function

        ''' <summary>
        ''' Sets only the connection; cmd.Transaction is left as the caller set it.
        ''' </summary>
        Public Function ExecuteCommandAndReturnReader(ByVal cmd As SqlClient.SqlCommand) As SqlClient.SqlDataReader
            Open()
            cmd.Connection = _activeConnection
            Return cmd.ExecuteReader()
        End Function

        Public Function ExecuteCommandAndReturnTable(ByVal cmd As SqlClient.SqlCommand) As DataTable
            Open()
            ' The adapter keeps a reference to cmd, so setting the connection after creating it
            ' still applies to Fill.
            Dim da As New SqlClient.SqlDataAdapter(cmd)
            cmd.Connection = _activeConnection
            Dim dt As New DataTable()
            da.Fill(dt)
            Return dt
        End Function

        Public Function ExecuteNonQuery(ByVal sqlString As String) As Integer
            Open()
            Dim sqlCommand As New SqlClient.SqlCommand(sqlString, ActiveConnection, ActiveTransaction)

            sqlCommand.CommandType = CommandType.Text
            Return sqlCommand.ExecuteNonQuery()

        End Function

        ''' <summary>
        ''' For server srv, database db, user u and password p this returns "Data Source=srv;Initial
        ''' Catalog=db;Persist Security Info=True;User ID=u;Password=p"; values are inserted as
        ''' given.
        ''' </summary>
        Public Shared Function BuildConnectionString(ByVal serverName As String, ByVal databaseName As String, ByVal userName As String, ByVal password As String) As String
            Return String.Format("Data Source={0};Initial Catalog={1};Persist Security Info=True;User ID={2};Password={3}", serverName, databaseName, userName, password)
        End Function

        Public Function GetServerInstances()
            Dim smoApp As New Microsoft.SqlServer.Management.Smo.SmoApplication()
            ' Asks SMO for the SQL Server instances it can find and wraps the result table in a
            ' typed collection.
            Dim dataTable As DataTable = Microsoft.SqlServer.Management.Smo.SmoApplication.EnumAvailableSqlServers()
            Return New SQLServerInstances(Of SQLServerInstance)(dataTable)
        End Function

    End Class
End Namespace
