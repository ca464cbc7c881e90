' Loads, deletes and creates SysMenuGroup rows as a typed collection built on
' BaseDataObjectCollection, which provides the server handle, the command helpers and
' ProcessReader. Loading by group number runs a keyed procedure and goes through
' ProcessDataReader, so a failed read can throw when _throwNoDataException is set. Deleting by
' group number calls the delete procedure directly, without loading any objects. Items made
' through AddNewCore are handed the collection's server before they are returned.
Imports Obtaza.Data.Core

Namespace Security


Public Class PersistentSysMenuGroupCollection(Of T)
    Inherits BaseDataObjectCollection(Of T)


#Region " Constructors "

    Public Sub New(ByVal serverConnection As ServerConnection)
        MyBase.New(serverConnection)

        _tableName = "[SysMenuGroup]"
    End Sub

#End Region

    Public Overloads Function Load() As Boolean
        Dim reader As SqlClient.SqlDataReader
        ' _defaultOrderBy is placed verbatim after the table name, so it must be a complete
        ' clause: with "Order By OrderNo" the query becomes "Select * From [SysMenuGroup] Order By
        ' OrderNo".
        If _defaultOrderBy = String.Empty Then
            reader = _server.ExecuteProcAndReturnReader("sysmenugroup_SelectAll")
        Else
            Dim cmd As SqlClient.SqlCommand = PrepareTextCommand(String.Format("Select * From {0} {1}", _tableName, _defaultOrderBy))
            reader = cmd.ExecuteReader()
        End If

        Return ProcessReader(reader)

    End Function

    ''' <summary>
    ''' Returns False when ProcessReader does, unless _throwNoDataException is set, in which case it
    ''' throws AvLoadFailedException naming the table instead.
    ''' </summary>
    Private Function ProcessDataReader(ByVal reader As SqlClient.SqlDataReader) As Boolean
        If Not ProcessReader(reader) Then
            If _throwNoDataException Then _
               Throw New AvLoadFailedException(_tableName)
            Return False
        End If
        Return True
    End Function
    Public Overloads Function Load(ByVal sysMenuGroupNo As Integer) As Boolean
        ' // Populate a collection of objects by returning multiple rows 
        Dim cmd As SqlClient.SqlCommand = PrepareSpCommand("sysmenugroup_SelectByDbKey")
        cmd.Parameters.Add("SysMenuGroupNo", SqlDbType.Int)
        cmd.Parameters("SysMenuGroupNo").Value = sysMenuGroupNo
        Dim reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
        Return ProcessDataReader(reader)

    End Function


    Public Sub Delete(ByVal sysMenuGroupNo As Integer)

        Dim cmd As SqlClient.SqlCommand = PrepareSpCommand("sysmenugroup_DeleteByDbKey")
        cmd.Parameters.Add("SysMenuGroupNo", SqlDbType.Int)
        cmd.Parameters("SysMenuGroupNo").Value = sysMenuGroupNo
        Dim rows As Integer = cmd.ExecuteNonQuery()
    End Sub

    Protected Overrides Function AddNewCore() As Object
        Dim persObj As IPersistentObject = MyBase.AddNewCore()
        persObj.DBServer = _server
        Return persObj
    End Function

End Class


End Namespace
