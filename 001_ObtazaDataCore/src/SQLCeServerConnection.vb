Imports System.Data.SqlServerCe
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient

''' <summary>
''' Class to manage server connection
''' </summary>
''' <remarks>Can actually be used to deal with connecting to N number of
''' servers(in a stateless version) however, to manage transaction 
''' you should try to manage stateless connections through some sort 
''' of singleton list of servers as quite often times you rewrite object
''' a few times over in memory to deal with a single transaction
'''
''' </remarks>
Public Class SQLCeServerConnection
    Private _activeConnection As DbConnection
    Private _connectionString As String
    Private _activeTransaction As DbTransaction

    'SQLCe Default password
    Public Shared DefaultPassword As String = "<sqlce-password>"

    ''' <summary>
    ''' The connection object starts without a connection string; Open copies ConnectionString into
    ''' it on first use.
    ''' </summary>
    Sub New()
        'this does not initiates a connection to the database 
        'but creates a connection object 

        _activeConnection = New SqlCeConnection
    End Sub

    Public Property ConnectionString() As String
        Get
            Return _connectionString
        End Get
        Set(ByVal value As String)
            _connectionString = value
        End Set
    End Property

    Private _transactionActive As Boolean = False

    Public Sub BeginTransaction()

        'open a connection incase it isnt already open
        Me.Open()

        ' Nested calls share one transaction. A second BeginTransaction does not start another,
        ' and the first Commit or Rollback ends it for every caller.
        If Not _transactionActive Then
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
    ''' With no transaction this only resets the state. Either way the connection stays open and
    ''' IsTransactionActive becomes False.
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
    ''' Returns a separate, already open connection outside the active transaction; the caller must
    ''' close it.
    ''' </summary>
    Public Function GetNewConnection() As DbConnection
        Dim oConnection As DbConnection = New SqlCeConnection

        oConnection.ConnectionString = _connectionString
        oConnection.Open()

        Return oConnection
    End Function

    Public Property ActiveTransaction() As DbTransaction
        Get
            Return Me._activeTransaction
        End Get
        Set(ByVal value As DbTransaction)
            _activeTransaction = value
        End Set
    End Property

    Public Property ActiveConnection() As DbConnection
        Get
            ' Reading this property opens the connection as a side effect.
            Me.Open()
            Return Me._activeConnection
        End Get
        Set(ByVal value As DbConnection)
            Me._activeConnection = value
        End Set
    End Property

    Public Sub Open()

        ' Copied only while the connection's own string is empty, so changing ConnectionString
        ' after the first Open does not affect the active connection.
        If _activeConnection.ConnectionString = String.Empty Then
            _activeConnection.ConnectionString = _connectionString
        End If

        ' Opening a connection that is already open throws, so only a closed one is opened. This
        ' lets Open be called before every command.
        If _activeConnection.State = ConnectionState.Closed Then
            Try
                _activeConnection.Open()
            Catch ex As Exception
                Dim message As String = "Following error occured while opening connection to specified server, {0}"
                Throw New ApplicationException(String.Format(message, ex.Message))
            End Try
        End If
    End Sub

    Public Sub Close()
        If _activeConnection.State = ConnectionState.Open Then
            _activeConnection.Close()
        End If
    End Sub

    Public Function ExecuteAndReturnDataSet(ByVal sqlString As String) As DataSet
        Me.Open()

        Dim ds As DataSet = New DataSet
        Dim da As SqlCeDataAdapter = New SqlCeDataAdapter
        Dim cmd As SqlCeCommand = New SqlCeCommand(sqlString, Me.ActiveConnection, Me.ActiveTransaction)

        'Build sql Command
        cmd.CommandType = CommandType.Text
        da.SelectCommand = cmd
        ' The single result table is named "Table1" in the returned DataSet.
        da.Fill(ds, "Table1")

        Return ds
    End Function
    ''' <summary>
    ''' Commonly used fn. delegates retreival of records from db table based on given sql string'
    ''' </summary>
    ''' <param name="sqlString"></param>
    ''' <returns>datatable object containing table records</returns>
    ''' <remarks></remarks>
    Public Function ExecuteAndReturnTable(ByVal sqlString As String) As DataTable
        Me.Open()
        Dim table As DataTable = New DataTable
        Dim da As SqlCeDataAdapter = New SqlCeDataAdapter
        Dim cmd As SqlCeCommand = New SqlCeCommand(sqlString, Me.ActiveConnection, Me.ActiveTransaction)

        'Build sql Command
        cmd.CommandType = CommandType.Text
        da.SelectCommand = cmd
        da.Fill(table)

        Return table
    End Function

    ''' <summary>
    ''' The reader keeps the connection busy until the caller closes it.
    ''' </summary>
    Public Function ExecuteAndReturnReader(ByVal sqlString As String) As SqlCeDataReader
        Me.Open()
        Dim cmd As SqlCeCommand = New SqlCeCommand(sqlString, Me.ActiveConnection, Me.ActiveTransaction)

        Return cmd.ExecuteReader
    End Function

    <Obsolete("This method is now obsolete.Please use ExecuteProcAndReturnReader")> _
    Public Function ExecuteSP(ByVal storedProcedureName As String) As SqlCeDataReader
        'Establush connection if not present
        Me.Open()

        'Build sql Command
        Dim cmd As SqlCeCommand = New SqlCeCommand
        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = storedProcedureName
            .Connection = _activeConnection
            .Transaction = _activeTransaction
        End With

        'Execute Stored Proc
        Return cmd.ExecuteReader
    End Function

    Public Function ExecuteProcAndReturnReader(ByVal storedProcedureName As String) As SqlCeDataReader
        'Establush connection if not present
        Me.Open()

        'Build sql Command
        Dim cmd As SqlCeCommand = New SqlCeCommand
        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = storedProcedureName
            .Connection = _activeConnection
            .Transaction = _activeTransaction
        End With

        'Execute Stored Proc
        Return cmd.ExecuteReader
    End Function

    ''' <summary>
    ''' Generic implementation cmd must be implemented prior to calling this method. optionally add parameter values to 
    ''' cmd object if needed before calling this method
    ''' </summary>
    ''' <param name="cmd"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ExecuteCommandAndReturnReader(ByVal cmd As SqlCeCommand) As SqlCeDataReader
        'Establush connection if not present
        Me.Open()
        ' The caller's connection is replaced by the active one. Its Transaction and parameters
        ' are kept as the caller set them.
        cmd.Connection = _activeConnection

        'Execute command
        Return cmd.ExecuteReader
    End Function

    ''' <summary>
    ''' Generic implementation of cmd object to return a filled datatable
    ''' </summary>
    ''' <param name="cmd"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ExecuteCommandAndReturnTable(ByVal cmd As SqlCeCommand) As DataTable
        Dim dt As DataTable
        ' The adapter keeps a reference to the command itself, so assigning the connection after
        ' creating the adapter still takes effect.
        Dim da As SqlCeDataAdapter = New SqlCeDataAdapter(cmd)

        'Establush connection if not present
        Me.Open()
        cmd.Connection = _activeConnection
        dt = New DataTable
        da.Fill(dt)

        Return dt
    End Function


    Public Function ExecuteNonQuery(ByVal sqlString As String) As Integer
        Me.Open()

        Dim cmd As SqlCeCommand = New SqlCeCommand(sqlString, Me.ActiveConnection, Me.ActiveTransaction)

        'Build sql Command
        cmd.CommandType = CommandType.Text

        'Execute query and get result
        'Return 
        Return cmd.ExecuteNonQuery()
    End Function

    Public Function ExecuteScalar(ByVal sqlString As Object) As Object
        Me.Open()

        ' sqlString is an Object here and is converted to text when it is passed to the command.
        Dim cmd As SqlCeCommand = New SqlCeCommand(sqlString, Me.ActiveConnection, Me.ActiveTransaction)

        'Build sql Command
        cmd.CommandType = CommandType.Text

        'Execute query and get result
        Dim scalarValue As Object = cmd.ExecuteScalar()

        ' No rows and a database null both come back as Nothing, so callers cannot tell them
        ' apart.
        If scalarValue Is Nothing Then
            Return Nothing
        End If

        If scalarValue.GetType Is GetType(DBNull) Then
            Return Nothing
        End If

        Return scalarValue
    End Function

    ''' <summary>
    ''' Executes a scalar sql command and returns the result as string
    ''' </summary>
    ''' <param name="sqlString"></param>
    ''' <returns>empty string if the resultset is empty</returns>
    ''' <remarks></remarks>
    Public Function ExecuteScalarAsString(ByVal sqlString As Object) As String
        Dim result As Object = ExecuteScalar(sqlString)
        If result Is Nothing Then
            Return String.Empty
        End If
        Return result.ToString
    End Function

    Public Function ExecuteScalarAsString(ByVal cmd As SqlCeCommand) As String
        ' Unlike the other overload, this neither opens nor assigns a connection, so cmd must
        ' already be ready to run.
        Dim result As Object = cmd.ExecuteScalar
        If result Is Nothing Then
            Return String.Empty
        ElseIf result.GetType Is GetType(DBNull) Then
            Return String.Empty
        End If
        Return result.ToString
    End Function

End Class
