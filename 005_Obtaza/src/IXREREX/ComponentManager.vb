' Shared holder for a single OLE DB connection to a password-protected database file, plus the
' index and data-type schema tables read when that connection opens. ConnectToDababase must run
' first. IsPrimaryKey and GetDataType filter the cached schema tables, and the query helpers go
' through DataServer, which throws until a connection exists. Connecting again closes the previous
' connection and replaces both it and the cached schemas.
Imports Obtaza
Imports System.Data.OleDb

Namespace Global.IXREREX
    Friend Class ComponentManager

#Region "Protected Members"
        Private Shared _indexes As DataTable
        Private Shared _dataTypes As DataTable

        Private Shared _dataServer As Obtaza.Data.Core.OleDbServerConnection
#End Region

#Region "Class Properties"
        Public Shared Property DataServer() As Obtaza.Data.Core.OleDbServerConnection
            Get
                If _dataServer Is Nothing Then
                    Throw New Exception("Data Server Not Initialized")
                End If
                Return _dataServer
            End Get
            Set(ByVal value As Obtaza.Data.Core.OleDbServerConnection)
                _dataServer = value
            End Set
        End Property

#End Region

#Region "Class Methods"
        Shared Sub ConnectToDababase(ByVal dbPath As String, ByVal password As String)
            If Not _dataServer Is Nothing Then
                _dataServer.Close()
            End If
            _dataServer = New Obtaza.Data.Core.OleDbServerConnection()
            ' The provider is fixed in the builder's seed string. The file path and the database
            ' password are added as keyword values, so quoting within the connection string is
            ' left to the builder.
            Dim connBuilder As New OleDbConnectionStringBuilder("Provider=Microsoft.ACE.OLEDB.12.0;")
            connBuilder.DataSource = dbPath
            connBuilder("Jet OLEDB:Database Password") = password
            _dataServer.ConnectionString = connBuilder.ConnectionString
            _dataServer.Open()

            ' Both schema tables are read once per connection and reused by every later lookup, so
            ' they reflect the database as it was when the connection opened.
            _indexes = CType(_dataServer.ActiveConnection, OleDbConnection).GetSchema("Indexes")
            _dataTypes = CType(_dataServer.ActiveConnection, OleDbConnection).GetSchema("DataTypes")
        End Sub

        Shared Function IsPrimaryKey(ByVal tableName As String, ByVal fieldName As String) As Boolean
            Dim view As New DataView(_indexes)
            ' Names are escaped so that a quote stays inside the single-quoted filter literals.
            ' For example, O'Neil becomes O''Neil. The view counts only index rows flagged as
            ' primary key.
            view.RowFilter = String.Format("TABLE_NAME='{0}' and COLUMN_NAME='{1}' and PRIMARY_KEY=1", EscapeFilterValue(tableName), EscapeFilterValue(fieldName))
            Return view.Count > 0
        End Function

        Private Shared Function EscapeFilterValue(ByVal value As String) As String
            ' Nothing is returned unchanged, and String.Format then inserts it as an empty string.
            If value Is Nothing Then Return value
            Return value.Replace("'", "''")
        End Function

        Shared Function GetDataType(ByVal id As String) As String
            Dim view As New DataView(_dataTypes)
            ' This keeps schema rows whose native type code equals id and whose ColumnSize is
            ' below 1000. The first remaining row's DataType is returned, or an empty string when
            ' no row matches.
            view.RowFilter = String.Format("NativeDataType='{0}' and ColumnSize<1000", id)
            If view.Count > 0 Then
                Return view.Item(0).Row("DataType").ToString()
            End If
            Return String.Empty
        End Function

        Shared Function ExecuteQueryAndReturnDataTable(ByVal sql As String) As DataTable
            ' The query runs on the shared open connection through DataServer, so it throws if
            ' ConnectToDababase was never called.
            Dim comm As New OleDbCommand(sql, DataServer.ActiveConnection)
            Dim adapter As New OleDbDataAdapter(comm)
            Dim table As New DataTable
            adapter.Fill(table)
            Return table
        End Function

        Shared Function ExecuteQuery(ByVal sql As String) As Integer
            Dim comm As New OleDbCommand(sql, DataServer.ActiveConnection)
            ' Returns the affected row count reported by ExecuteNonQuery.
            Return comm.ExecuteNonQuery()
        End Function
#End Region
    End Class
End Namespace
