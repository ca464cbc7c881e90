Option Explicit On
Option Strict On

Imports ADO = System.Data.OleDb

Namespace Data.Core

    ''' <summary>
    ''' Keeps one OleDb connection and at most one local transaction for its caller. Every Execute
    ''' method calls Open first, so callers never open the connection themselves. Text and
    ''' stored-procedure commands built here are enlisted in the current transaction, or in none
    ''' when it is Nothing.
    ''' </summary>
    Public Class OleDbServerConnection

#Region "Declarations"

        ''' <summary>
        ''' Created empty in the constructor. Open copies _connectionString into it the first time
        ''' the connection has no string of its own.
        ''' </summary>
        Private _activeConnection As System.Data.Common.DbConnection
        ''' <summary>
        ''' Changing this value after the active connection has received its string has no effect on
        ''' that connection, because Open copies it only while the connection's string is still
        ''' empty. GetNewConnection reads the value on every call.
        ''' </summary>
        Public Property ConnectionString() As String
            Get
                Return Me._connectionString
            End Get
            Set(ByVal Value As String)
                Me._connectionString = Value
            End Set
        End Property

        Private _connectionString As String
        Public Shared DefaultPassword As String = "PLACEHOLDER_PASSWORD"
        Private _activeTransaction As System.Data.Common.DbTransaction
        ''' <summary>
        ''' Tracks whether BeginTransaction has run. Commit and Rollback clear it together with
        ''' _activeTransaction.
        ''' </summary>
        Private _transactionActive As Boolean = False
#End Region

#Region "Public Constructor and Properties"

        Public Sub New()
            MyBase.New()
            Me._activeConnection = New ADO.OleDbConnection
        End Sub
#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Opens the connection first because a transaction can only be started on an open
        ''' connection. Because of the flag, a second call while a transaction is running keeps the
        ''' existing transaction instead of starting another.
        ''' </summary>
        Public Sub BeginTransaction()
            Me.Open()
            If Me._transactionActive = False Then
                Me._activeTransaction = Me._activeConnection.BeginTransaction
            End If
            Me._transactionActive = True
        End Sub

        Public ReadOnly Property IsTransactionActive() As Boolean
            Get
                Return Me._transactionActive
            End Get
        End Property

        ''' <summary>
        ''' Can be called when no transaction exists, in which case it only resets the state.
        ''' Clearing both fields lets the next BeginTransaction start a fresh transaction.
        ''' </summary>
        Public Sub Rollback()
            If Me._activeTransaction IsNot Nothing Then
                Me._activeTransaction.Rollback()
            End If
            Me._activeTransaction = Nothing
            Me._transactionActive = False
        End Sub

        ''' <summary>
        ''' Mirrors Rollback: it commits only when a transaction object exists, then always clears
        ''' the transaction state.
        ''' </summary>
        Public Sub Commit()
            If Me._activeTransaction IsNot Nothing Then
                Me._activeTransaction.Commit()
            End If
            Me._activeTransaction = Nothing
            Me._transactionActive = False
        End Sub

        ''' <summary>
        ''' Returns a separate, already opened connection that shares neither the active connection
        ''' nor its transaction. The caller owns it and must close it.
        ''' </summary>
        Public Function GetNewConnection() As System.Data.Common.DbConnection
            GetNewConnection = New ADO.OleDbConnection
            GetNewConnection.ConnectionString = Me._connectionString
            GetNewConnection.Open()
        End Function

        ''' <summary>
        ''' Assigning through this setter replaces the transaction that the Execute methods enlist,
        ''' but it does not change IsTransactionActive.
        ''' </summary>
        Public Property ActiveTransaction() As System.Data.Common.DbTransaction
            Get
                Return Me._activeTransaction
            End Get
            Set(ByVal value As System.Data.Common.DbTransaction)
                Me._activeTransaction = value
            End Set
        End Property

        Public Property ActiveConnection() As System.Data.Common.DbConnection
            Get
                ' Reading the connection opens it as a side effect, so this getter can throw the
                ' ApplicationException raised by Open.
                Me.Open()
                Return Me._activeConnection
            End Get
            Set(ByVal value As System.Data.Common.DbConnection)
                Me._activeConnection = value
            End Set
        End Property

        Public Sub Open()

            '********************************************************************
            ' If connection string is not set yet, set it to the value of
            ' connection string that has been obtained from any of the layers above
            '********************************************************************
            If Me._activeConnection.ConnectionString = String.Empty Then
                Me._activeConnection.ConnectionString = Me._connectionString
            End If

            '*************************************************************************
            ' Connection management:
            ' Probing the state of the connection object to avoid multiple open 
            ' calls to the connection object.
            '*************************************************************************
            If Me._activeConnection.State = ConnectionState.Closed Then

                Try

                    Me._activeConnection.Open()

                Catch ex As Exception

                    '********************************************************************
                    ' Throw the following error
                    '********************************************************************
                    Dim strMsg As String = "Following error occured while opening connection to specified server, {0}"

                    ' Only the message of the original error is carried into the new exception,
                    ' and the original is not attached as an inner exception. For example, a
                    ' failed login surfaces as this text followed by the provider's message.
                    Throw New ApplicationException(String.Format(strMsg, ex.Message))

                End Try

            End If

        End Sub

        ''' <summary>
        ''' Closes only an open connection. The transaction fields are not touched here.
        ''' </summary>
        Public Sub Close()

            '*************************************************************************
            ' Connection management:
            ' Probing the state of the connection object to avoid multiple close 
            ' calls to the connection object.
            '*************************************************************************
            If Me._activeConnection.State = ConnectionState.Open Then
                Me._activeConnection.Close()
            End If

        End Sub

        ''' <summary>
        ''' Fills a new DataSet whose single result table is named "Table1", so callers look it up
        ''' by that name. The command runs inside the current transaction when there is one.
        ''' </summary>
        Public Function ExecuteAndReturnDataSet(ByVal sqlString As String) As DataSet

            Me.Open()
            '********************************************************************
            ' Create ado.net data adapter object to handle connected scenario
            '********************************************************************
            Dim objDataSet As New DataSet
            Dim objDataAdapter As New ADO.OleDbDataAdapter
            ' ActiveConnection calls Open again, which does nothing because the connection is
            ' already open. CType of a Nothing transaction gives Nothing, so the command then runs
            ' outside any transaction.
            Dim objCmd As New ADO.OleDbCommand(sqlString, CType(Me.ActiveConnection, ADO.OleDbConnection), CType(Me._activeTransaction, ADO.OleDbTransaction))
            objCmd.CommandType = CommandType.Text
            objDataAdapter.SelectCommand = objCmd

            '********************************************************************
            ' Fill the dataset from the data adapter
            '********************************************************************
            objDataAdapter.Fill(objDataSet, "Table1")

            '********************************************************************
            ' Return the filled dataset to the calling procedure
            '********************************************************************
            ExecuteAndReturnDataSet = objDataSet

        End Function

        ''' <summary>
        ''' Same path as ExecuteAndReturnDataSet, but it fills a bare DataTable instead of a named
        ''' table inside a DataSet.
        ''' </summary>
        Public Function ExecuteAndReturnTable(ByVal sqlString As String) As DataTable

            Me.Open()
            '********************************************************************
            ' Create ado.net data adapter object to handle connected scenario
            '********************************************************************
            Dim objDataTable As New DataTable
            Dim objDataAdapter As New ADO.OleDbDataAdapter
            Dim objCmd As New ADO.OleDbCommand(sqlString, CType(Me.ActiveConnection, ADO.OleDbConnection), CType(Me._activeTransaction, ADO.OleDbTransaction))
            objCmd.CommandType = CommandType.Text
            objDataAdapter.SelectCommand = objCmd

            '********************************************************************
            ' Fill the dataset from the data adapter
            '********************************************************************
            objDataAdapter.Fill(objDataTable)

            '********************************************************************
            ' Return the filled dataset to the calling procedure
            '********************************************************************
            ExecuteAndReturnTable = objDataTable

        End Function

        ''' <summary>
        ''' The reader keeps using the shared connection, and the caller must close it. Closing the
        ''' reader leaves the connection open, since no CloseConnection behaviour is requested.
        ''' </summary>
        Public Function ExecuteAndReturnReader(ByVal sqlString As String) As ADO.OleDbDataReader

            Me.Open()

            Dim cmd As New ADO.OleDbCommand(sqlString, CType(Me.ActiveConnection, ADO.OleDbConnection), CType(Me._activeTransaction, ADO.OleDbTransaction))
            Return cmd.ExecuteReader()

        End Function

        ''' <summary>
        ''' Does exactly what ExecuteProcAndReturnReader does and is kept only under the Obsolete
        ''' attribute.
        ''' </summary>
        <Obsolete("This method is now obsolete.Please use ExecuteProcAndReturnReader")> _
        Public Function ExecuteSP(ByVal storedProcedureName As String) As ADO.OleDbDataReader

            Me.Open()

            '******************************************************************************
            ' Create a command
            '******************************************************************************
            Dim command As New ADO.OleDbCommand

            '******************************************************************************
            ' Set command's properties according
            '******************************************************************************
            command.CommandType = CommandType.StoredProcedure
            command.CommandText = storedProcedureName
            command.Connection = CType(Me._activeConnection, ADO.OleDbConnection)
            command.Transaction = CType(Me._activeTransaction, ADO.OleDbTransaction)

            '******************************************************************************
            ' Execute the command and pass the data reader for processing
            '******************************************************************************
            Dim Reader As ADO.OleDbDataReader = command.ExecuteReader()

            '******************************************************************************
            ' Return reader
            '******************************************************************************
            ExecuteSP = Reader

        End Function

        ''' <summary>
        ''' Runs the named stored procedure with no parameters, because the command created here
        ''' never gets any. The returned reader keeps the shared connection in use until the caller
        ''' closes it.
        ''' </summary>
        Public Function ExecuteProcAndReturnReader(ByVal storedProcedureName As String) As ADO.OleDbDataReader

            Me.Open()

            '******************************************************************************
            ' Create a command
            '******************************************************************************
            Dim command As New ADO.OleDbCommand

            '******************************************************************************
            ' Set command's properties according
            '******************************************************************************
            command.CommandType = CommandType.StoredProcedure
            command.CommandText = storedProcedureName
            command.Connection = CType(Me._activeConnection, ADO.OleDbConnection)
            command.Transaction = CType(Me._activeTransaction, ADO.OleDbTransaction)

            '******************************************************************************
            ' Execute the command and pass the data reader for processing
            '******************************************************************************
            Dim Reader As ADO.OleDbDataReader = command.ExecuteReader()

            '******************************************************************************
            ' Return reader
            '******************************************************************************
            ExecuteProcAndReturnReader = Reader

        End Function

        ''' <summary>
        ''' Only the connection is assigned here. The command's Transaction is left as the caller
        ''' set it, so while a transaction is active the caller must set it to ActiveTransaction.
        ''' </summary>
        Public Function ExecuteCommandAndReturnReader(ByVal cmd As ADO.OleDbCommand) As ADO.OleDbDataReader


            Me.Open()

            cmd.Connection = CType(Me._activeConnection, ADO.OleDbConnection)

            '******************************************************************************
            ' Execute the command and pass the data reader for processing
            '******************************************************************************
            Dim reader As ADO.OleDbDataReader = cmd.ExecuteReader()

            '******************************************************************************
            ' Return reader
            '******************************************************************************
            ExecuteCommandAndReturnReader = reader


        End Function

        ''' <summary>
        ''' The adapter can be built before the connection is assigned because it holds the command
        ''' itself, and Fill reads the connection only when it runs. As with
        ''' ExecuteCommandAndReturnReader, the transaction is left to the caller.
        ''' </summary>
        Public Function ExecuteCommandAndReturnTable(ByVal cmd As ADO.OleDbCommand) As DataTable
            Me.Open()
            Dim da As New ADO.OleDbDataAdapter(cmd)
            cmd.Connection = CType(Me._activeConnection, ADO.OleDbConnection)
            Dim dt As New DataTable
            da.Fill(dt)
            ExecuteCommandAndReturnTable = dt
        End Function


        ''' <summary>
        ''' Returns the provider's count of affected rows. The statement runs inside the current
        ''' transaction when one exists.
        ''' </summary>
        Public Function ExecuteNonQuery(ByVal sqlString As String) As Integer


            Me.Open()

            Dim objCmd As New ADO.OleDbCommand(sqlString, CType(Me.ActiveConnection, ADO.OleDbConnection), CType(Me._activeTransaction, ADO.OleDbTransaction))
            objCmd.CommandType = CommandType.Text
            Return objCmd.ExecuteNonQuery

        End Function

        ''' <summary>
        ''' The text is taken as an Object and converted with CStr. Both "no row" (Nothing) and a
        ''' database NULL (DBNull) come back as Nothing, so callers have only one case to check.
        ''' </summary>
        Public Function ExecuteScalar(ByVal sqlString As Object) As Object


            Me.Open()

            Dim objCmd As New ADO.OleDbCommand(CStr(sqlString), CType(Me.ActiveConnection, ADO.OleDbConnection), CType(Me._activeTransaction, ADO.OleDbTransaction))
            objCmd.CommandType = CommandType.Text
            Dim result As Object = objCmd.ExecuteScalar

            If result Is Nothing Then
                Return Nothing
            End If

            If result.GetType Is GetType(DBNull) Then
                Return Nothing
            End If

            ExecuteScalar = result

        End Function

        ''' <summary>
        ''' Turns the Nothing from ExecuteScalar into an empty string. Any other value goes through
        ''' ToString, so numbers and dates follow the current culture's formatting.
        ''' </summary>
        Public Function ExecuteScalarAsString(ByVal sqlString As Object) As String
            Dim result As Object = Me.ExecuteScalar(sqlString)
            If result Is Nothing Then Return String.Empty
            Return result.ToString
        End Function

        ''' <summary>
        ''' Does not call Open or set the connection or transaction. The command must already be
        ''' fully wired to an open connection, and the same Nothing/DBNull-to-empty mapping is
        ''' applied inline.
        ''' </summary>
        Public Function ExecuteScalarAsString(ByVal cmd As ADO.OleDbCommand) As String
            Dim result As Object
            result = cmd.ExecuteScalar
            If result Is Nothing Then Return String.Empty
            If result.GetType Is GetType(DBNull) Then Return String.Empty
            Return result.ToString
        End Function

#End Region

    End Class
    
End Namespace
