' Loads SysUserRole rows into a typed collection and deletes them by the composite key of user id
' and role id. Load with no arguments reads every row, either by stored procedure or by a text
' query that appends the default order-by. Load by key goes through ProcessDataReader, so an empty
' result can raise an exception when _throwNoDataException is set. New items created by the
' collection get its server so they can run their own Update.
Imports Obtaza.Data.Core

Namespace Security
Public Class PersistentSysUserRoleCollection(Of T)
    Inherits BaseDataObjectCollection(Of T)

    Public Sub New(ByVal serverConnection As ServerConnection)
        MyBase.New(serverConnection)
        _tableName = "[SysUserRole]"
    End Sub


    Public Overloads Function Load() As Boolean

        Dim reader As SqlClient.SqlDataReader

        ' With no default order the stored procedure is used; otherwise the text becomes, e.g.,
        ' "Select * From [SysUserRole] Order By SysRoleID".
        If _defaultOrderBy = String.Empty Then
            reader = _server.ExecuteProcAndReturnReader("sysuserrole_SelectAll")
        Else
            Dim cmd As SqlClient.SqlCommand = _
               CType(PrepareTextCommand(String.Format("Select * From {0} {1}", _tableName, _
               _defaultOrderBy)), SqlClient.SqlCommand)
            reader = cmd.ExecuteReader()
        End If

        ' This returns the ProcessReader result directly, so an empty table gives False and never
        ' an exception.
        Return ProcessReader(reader)

    End Function

    ''' <summary>
    ''' On no data this returns False, or throws AvLoadFailedException naming the table when
    ''' _throwNoDataException is set.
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

    ''' <summary>
    ''' Both ids are sent, so only rows matching the user and role together are loaded.
    ''' </summary>
    Public Overloads Function Load(ByVal sysUserID As Integer, ByVal sysRoleID As Integer) As Boolean

        Dim cmd As SqlClient.SqlCommand = _
           CType(PrepareSpCommand("sysuserrole_SelectByDbKey"), SqlClient.SqlCommand)

        cmd.Parameters.Add("SysUserID", SqlDbType.Int)
        cmd.Parameters("SysUserID").Value = sysUserID   ' Filter Value 
        cmd.Parameters.Add("SysRoleID", SqlDbType.Int)
        cmd.Parameters("SysRoleID").Value = sysRoleID   ' Filter Value  

        Return ProcessDataReader(cmd.ExecuteReader)

    End Function


    Public Sub Delete(ByVal sysUserID As Integer, ByVal sysRoleID As Integer)

        Dim cmd As SqlClient.SqlCommand = _
           CType(PrepareSpCommand("sysuserrole_DeleteByDbKey"), SqlClient.SqlCommand)

        cmd.Parameters.Add("SysUserID", SqlDbType.Int)
        cmd.Parameters("SysUserID").Value = sysUserID    ' Filter Value
        cmd.Parameters.Add("SysRoleID", SqlDbType.Int)
        cmd.Parameters("SysRoleID").Value = sysRoleID    ' Filter Value
        ' This deletes in the database at once by both keys; this method does not remove any item
        ' from the collection.
        Dim rowsAffected As Integer = cmd.ExecuteNonQuery()    ' rows affected

    End Sub

    Protected Overrides Function AddNewCore() As Object
        Dim currItem As IPersistentObject = CType(MyBase.AddNewCore(), IPersistentObject)
        currItem.DBServer = _server
        Return currItem
    End Function
End Class
End Namespace
