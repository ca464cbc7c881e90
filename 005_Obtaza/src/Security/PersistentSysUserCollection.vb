' Loads SysUser rows into a typed collection and deletes them by key, all through the shared
' server connection. Load with no arguments reads every row, either by stored procedure or by an
' ordered text query, and returns whatever ProcessReader reports. Load by id goes through
' ProcessDataReader instead, so an empty result can raise an exception. New items created by the
' collection get its server so they can save themselves.
Imports Obtaza.Data.Core

Namespace Security
Public Class PersistentSysUserCollection(Of T)
    Inherits BaseDataObjectCollection(Of T)

    Public Sub New(ByVal serverConnection As ServerConnection)
        MyBase.New(serverConnection)
        _tableName = "[SysUser]"
    End Sub


    Public Overloads Function Load() As Boolean

        Dim reader As SqlClient.SqlDataReader

        ' With no default order the stored procedure is used; otherwise the query is built as
        ' text, e.g. an order-by of "Order By LoginName" gives "Select * From [SysUser] Order By
        ' LoginName".
        If _defaultOrderBy = String.Empty Then
            reader = _server.ExecuteProcAndReturnReader("sysuser_SelectAll")
        Else
            Dim cmd As SqlClient.SqlCommand = _
               CType(PrepareTextCommand(String.Format("Select * From {0} {1}", _tableName, _
               _defaultOrderBy)), SqlClient.SqlCommand)
            reader = cmd.ExecuteReader()
        End If

        Return ProcessReader(reader)

    End Function

    ''' <summary>
    ''' On no data this returns False, unless _throwNoDataException is set, in which case
    ''' AvLoadFailedException names the table.
    ''' </summary>
    Private Function ProcessDataReader(ByVal reader As SqlClient.SqlDataReader) As Boolean

        If Not ProcessReader(reader) Then
            If _throwNoDataException Then
                Throw New AvLoadFailedException(_tableName)
            Else
                Return False
            End If
        Else
            Return True    ' data returned - process it
        End If

    End Function

    Public Overloads Function Load(ByVal sysUserId As Integer) As Boolean

        Dim cmd As SqlClient.SqlCommand = _
           CType(PrepareSpCommand("sysuser_SelectByDbKey"), SqlClient.SqlCommand)

        cmd.Parameters.Add("SysUserId", SqlDbType.Int)
        cmd.Parameters("SysUserId").Value = sysUserId   ' Filter Value  

        Return ProcessDataReader(cmd.ExecuteReader)

    End Function


    Public Sub Delete(ByVal sysUserId As Integer)

        Dim cmd As SqlClient.SqlCommand = _
           CType(PrepareSpCommand("sysuser_DeleteByDbKey"), SqlClient.SqlCommand)

        cmd.Parameters.Add("SysUserId", SqlDbType.Int)
        cmd.Parameters("SysUserId").Value = sysUserId    ' Filter Value
        ' The row is deleted in the database at once by its key; this method does not remove any
        ' item from the collection.
        Dim rowsAffected As Integer = cmd.ExecuteNonQuery()    ' rows affected

    End Sub

    Protected Overrides Function AddNewCore() As Object
        Dim currItem As IPersistentObject = CType(MyBase.AddNewCore(), IPersistentObject)
        ' Handing each new item the collection's server lets it run its own Update later.
        currItem.DBServer = _server
        Return currItem
    End Function
End Class
End Namespace
