' Loads, deletes and creates SysInfo records of type T through the server connection given to the
' constructor, which also fixes the table name. Both Load overloads pass their SqlDataReader to
' the inherited ProcessReader. Only the systemId overload goes through ProcessDataReader, which
' can raise AvLoadFailedException when processing fails. Items added through the base class
' receive the same connection.
Imports Obtaza.Data.Core.PersistentObjectBase
Imports Obtaza.Data.Core

Namespace Security
Public Class PersistentSysInfoCollection(Of T As {New, PersistentSysInfo})
    Inherits BaseDataObjectCollection(Of T)

    Public Sub New(ByVal serverConnection As ServerConnection)
        MyBase.New(serverConnection)
        Me._tableName = "[SysInfo]"
    End Sub
    Public Overloads Function Load() As Boolean
        Dim reader As SqlClient.SqlDataReader
        ' With no default ordering the stored procedure is used; otherwise the text query appends
        ' _defaultOrderBy after the table name, giving "Select * From [SysInfo] " plus that
        ' clause.
        If Me._defaultOrderBy = String.Empty Then
            reader = _server.ExecuteProcAndReturnReader("sysinfo_SelectAll")
        Else
            Dim Cmd As SqlClient.SqlCommand = PrepareTextCommand(String.Format("Select * From {0} {1}", _tableName, _defaultOrderBy))
            reader = Cmd.ExecuteReader()
        End If
        Return ProcessReader(reader)
    End Function

    Private Function ProcessDataReader(ByVal reader As SqlClient.SqlDataReader) As Boolean
        ' A False result becomes an exception only when _throwNoDataException is set; otherwise
        ' the caller just receives False.
        If ProcessReader(reader) = False Then
            If _throwNoDataException Then
                Throw New AvLoadFailedException(_tableName)
            End If
            Return False
        End If
        Return True
    End Function


    Public Overloads Function Load(ByVal systemId As Integer) As Boolean

        Dim Cmd As SqlClient.SqlCommand = PrepareSpCommand("sysinfo_SelectByDbKey")
        Cmd.Parameters.Add("SystemId", SqlDbType.Int)
        Cmd.Parameters("SystemId").Value = systemId
        Return ProcessDataReader(Cmd.ExecuteReader)
    End Function

    Public Sub Delete(ByVal systemId As Integer)
        Dim Cmd As SqlClient.SqlCommand = PrepareSpCommand("sysinfo_DeleteByDbKey")
        Cmd.Parameters.Add("SystemId", SqlDbType.Int)
        Cmd.Parameters("SystemId").Value = systemId
        Dim rows As Integer = Cmd.ExecuteNonQuery()
    End Sub

    Protected Overrides Function AddNewCore() As Object
        ' Each new item is given this collection's server connection, so it works against the same
        ' database.
        Dim newObj As IPersistentObject = MyBase.AddNewCore
        newObj.DBServer = Me._server
        Return newObj
    End Function

End Class
End Namespace
