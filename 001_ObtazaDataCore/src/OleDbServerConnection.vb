Imports System.Data
Imports System.Data.OleDb

Public Class OleDbServerConnection
    Public Shared DefaultPassword As String = "<DefaultPassword>"
    Private _activeConnection As System.Data.Common.DbConnection
    Private _connectionString As String
    Private _activeTransaction As System.Data.Common.DbTransaction
    Private _transactionActive As Boolean = False

    Public Sub New()
        _activeConnection = New System.Data.OleDb.OleDbConnection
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
    ''' Begins a SQL Transaction using the connection object.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub BeginTransaction()
        Open()
        If Not _transactionActive Then
            _activeTransaction = _activeConnection.BeginTransaction()
        End If
        _transactionActive = True
    End Sub

    ''' <summary>
    ''' Read-only property to indicate if a transaction is active or not
    ''' on the connection object
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property IsTransactionActive() As Boolean
        Get
            Return _transactionActive
        End Get
    End Property

    ''' <summary>
    ''' Rollback the active transaction
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Rollback()
        If _activeTransaction IsNot Nothing Then
            _activeTransaction.Rollback()
        End If
        _activeTransaction = Nothing
        _transactionActive = False
    End Sub

    ''' <summary>
    ''' Commit the active transaction
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Commit()
        If _activeTransaction IsNot Nothing Then
            _activeTransaction.Commit()
        End If
        _activeTransaction = Nothing
        _transactionActive = False
    End Sub

    ''' <summary>
    ''' Return a new connection, which is initialized with connection string from active connection.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetNewConnection() As System.Data.Common.DbConnection
        Dim cn As System.Data.Common.DbConnection
        cn = New System.Data.OleDb.OleDbConnection

        'transfer connection string from base connection
        cn.ConnectionString = Me._connectionString
        cn.Open()
        Return cn
    End Function

    Public Property ActiveTransaction() As System.Data.Common.DbTransaction
        Get
            Return _activeTransaction
        End Get
        Set(ByVal value As System.Data.Common.DbTransaction)
            _activeTransaction = value
        End Set
    End Property

    ''' <summary>
    ''' Active connection for this server
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ActiveConnection() As System.Data.Common.DbConnection
        Get
            Open()
            Return _activeConnection
        End Get
        Set(ByVal value As System.Data.Common.DbConnection)
            _activeConnection = value
        End Set
    End Property

    ''' <summary>
    ''' Open a connection to the SQL Server
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Open()
        If _activeConnection.ConnectionString = String.Empty Then
            _activeConnection.ConnectionString = _connectionString
        End If

        If _activeConnection.State = ConnectionState.Closed Then
            Try
                _activeConnection.Open()
            Catch ex As Exception
                Dim errMesg As String
                errMesg = "Following error occured while opening connection to specified server, {0}"
                Throw New ApplicationException(String.Format(errMesg, ex.Message))
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Close the active connection
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Close()
        If _activeConnection.State = ConnectionState.Open Then
            _activeConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Execute specified sql string and return everything in a dataset.
    ''' </summary>
    ''' <param name="sqlString">SQL String to be executed</param>
    ''' <returns>DataSet containing execution results</returns>
    ''' <remarks>Calls Open() if not already open, any queries should then call "Close()" upon completion, because every 
    ''' resultset only has pointer to proc cache</remarks>
    Public Function ExecuteAndReturnDataSet(ByVal sqlString As String) As DataSet
        Open()
        Dim ds As New DataSet
        Dim da As New OleDbDataAdapter
        Dim cmd As New OleDbCommand(sqlString, _
                                   CType(ActiveConnection, OleDb.OleDbConnection), CType(_activeTransaction, OleDb.OleDbTransaction))
        cmd.CommandType = System.Data.CommandType.Text
        da.SelectCommand = cmd
        da.Fill(ds, "Table1")
        Return ds
    End Function
    ''' <summary>
    ''' Execute specified sql string and return everything in a data table.
    ''' </summary>
    ''' <param name="sqlString">SQL String to be executed</param>
    ''' <returns>DataTable containing execution results</returns>
    ''' <remarks>Calls Open() if not already open, any queries should then call "Close()" upon completion, because every 
    ''' resultset only has pointer to proc cache</remarks>
    Public Function ExecuteAndReturnTable(ByVal sqlString As String) As DataTable
        Open()
        Dim dt As New DataTable
        Dim da As New OleDbDataAdapter
        Dim cmd As New OleDbCommand(sqlString, _
                                    CType(ActiveConnection, OleDb.OleDbConnection), CType(_activeTransaction, OleDb.OleDbTransaction))
        cmd.CommandType = CommandType.Text
        da.SelectCommand = cmd
        da.Fill(dt)
        Return dt
    End Function
    ''' <summary>
    ''' Execute the specified SQL string and return everything in a data reader
    ''' </summary>
    ''' <param name="sqlString">SQL String to be executed</param>
    ''' <returns>Data reader containing the execution results</returns>
    ''' <remarks>Calls open() if the connection is not yet open, therefore any object passing sql string 
    ''' should call close after the processing of data reader is complete</remarks>
    Public Function ExecuteAndReturnReader(ByVal sqlString As String) As OleDbDataReader
        Open()
        Dim cmd As New OleDbCommand(sqlString, _
            CType(ActiveConnection, OleDb.OleDbConnection), CType(_activeTransaction, OleDb.OleDbTransaction))
        Return cmd.ExecuteReader()
    End Function

    <Obsolete("This method is now obsolete.Please use ExecuteProcAndReturnReader")> _
    Public Function ExecuteSP(ByVal storedProcedureName As String) As OleDbDataReader
        Open()
        Dim cmd As New OleDbCommand()
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = storedProcedureName
        cmd.Connection = CType(_activeConnection, OleDb.OleDbConnection)
        cmd.Transaction = CType(_activeTransaction, OleDb.OleDbTransaction)
        Return cmd.ExecuteReader()
    End Function
    ''' <summary>
    ''' Execute a stored procedure and return everything in a data reader
    ''' </summary>
    ''' <param name="storedProcedureName">Name of the stored proc to be executed</param>
    ''' <returns>Data reader containing the results</returns>
    ''' <remarks>This method takes no parameters, run through each parameter in the stored procedure and pass them one by one. Then call BeginRetievial and EndRetrieval</remarks>
    Public Function ExecuteProcAndReturnReader(ByVal storedProcedureName As String) As OleDbDataReader
        Open()
        Dim cmd As New OleDbCommand()
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = storedProcedureName
        cmd.Connection = CType(_activeConnection, OleDb.OleDbConnection)
        cmd.Transaction = CType(_activeTransaction, OleDb.OleDbTransaction)
        Return cmd.ExecuteReader()
    End Function
    ''' <summary>
    ''' Execute specified SqlCommand object and return a DataReader
    ''' </summary>
    ''' <param name="cmd">OleDbCommand object to be executed</param>
    ''' <returns>Data reader object with the execution results</returns>
    ''' <remarks></remarks>
    Public Function ExecuteCommandAndReturnReader(ByVal cmd As OleDbCommand) As OleDbDataReader
        Open()
        cmd.Connection = CType(_activeConnection, OleDb.OleDbConnection)
        Return cmd.ExecuteReader
    End Function
    ''' <summary>
    ''' Execute SqlCommand object and return datatable
    ''' </summary>
    ''' <param name="cmd">OleDbCommand object to be executed</param>
    ''' <returns>DataTable object containing the execution results</returns>
    ''' <remarks></remarks>
    Public Function ExecuteCommandAndReturnTable(ByVal cmd As OleDbCommand) As DataTable
        Open()
        Dim da As New OleDbDataAdapter(cmd)
        cmd.Connection = CType(_activeConnection, OleDb.OleDbConnection)
        Dim dt As New DataTable
        da.Fill(dt)
        Return dt
    End Function
    Public Function ExecuteNonQuery(ByVal sqlString As String) As Integer
        Open()
        Dim cmd As New OleDbCommand(sqlString, _
            CType(ActiveConnection, OleDb.OleDbConnection), CType(_activeTransaction, OleDb.OleDbTransaction))
        cmd.CommandType = CommandType.Text
        Return cmd.ExecuteNonQuery()
    End Function
    ''' <summary>
    ''' Execute and return the results as scalar. Returns nothing if the sql statement does not return any values
    ''' </summary>
    ''' <param name="sqlString"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ExecuteScalar(ByVal sqlString As Object) As Object
        Open()
        Dim cmd As OleDbCommand = New OleDbCommand(CStr(sqlString), CType(ActiveConnection, OleDb.OleDbConnection), CType(_activeTransaction, OleDb.OleDbTransaction))
        cmd.CommandType = System.Data.CommandType.Text
        Dim retVal As Object = cmd.ExecuteScalar()
        If retVal Is Nothing Then Return Nothing
        If retVal.GetType Is GetType(System.DBNull) Then
            Return Nothing
        Else
            Return retVal
        End If
    End Function

    Public Function ExecuteScalarAsString(ByVal sqlString As Object) As String
        Dim retVal As Object = ExecuteScalar(sqlString)
        If retVal Is Nothing Then Return String.Empty
        Return retVal.ToString
    End Function

    Public Function ExecuteScalarAsString(ByVal cmd As OleDbCommand) As String
        Dim retVal As Object = cmd.ExecuteScalar
        If retVal Is Nothing Then Return String.Empty
        If retVal.GetType Is GetType(System.DBNull) Then Return String.Empty
        Return retVal.ToString
    End Function
End Class
