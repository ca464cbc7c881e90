' Loads, deletes and creates SysLogin rows as a typed collection built on
' BaseDataObjectCollection, which supplies the server handle, the command helpers and
' ProcessReader. The parameterless Load runs the select-all procedure, unless a default ordering
' is set, in which case it builds a text query from the table name and that ordering. Loading by
' user ID goes through ProcessDataReader, so a failed read can raise an exception. Items made
' through AddNewCore get the collection's server so they can reach the database.
Imports Obtaza.Data.Core

Namespace Security


Public Class PersistentSysLoginCollection(Of T)
    Inherits BaseDataObjectCollection(Of T)


#Region " Constructors "

    Public Sub New(ByVal serverConnection As ServerConnection)
        MyBase.New(serverConnection)

        _tableName = "[SysLogin]"
    End Sub

#End Region

    Public Overloads Function Load() As Boolean
        Dim reader As SqlClient.SqlDataReader
        If _defaultOrderBy = String.Empty Then
            reader = _server.ExecuteProcAndReturnReader("syslogin_SelectAll")
        Else
            Dim cmd As SqlClient.SqlCommand = PrepareTextCommand(String.Format("Select * From {0} {1}", _tableName, _defaultOrderBy))
            reader = cmd.ExecuteReader()
        End If

        Return ProcessReader(reader)

    End Function

    ''' <summary>
    ''' When ProcessReader reports False, this returns False, or throws AvLoadFailedException naming
    ''' the table if _throwNoDataException is set.
    ''' </summary>
    Private Function ProcessDataReader(ByVal reader As SqlClient.SqlDataReader) As Boolean
        If Not ProcessReader(reader) Then
            If _throwNoDataException Then _
               Throw New AvLoadFailedException(_tableName)
            Return False
        End If
        Return True
    End Function
    Public Overloads Function Load(ByVal sysUserID As Int64) As Boolean
        ' // Populate a collection of objects by returning multiple rows 
        Dim cmd As SqlClient.SqlCommand = PrepareSpCommand("syslogin_SelectByDbKey")
        cmd.Parameters.Add("SysUserID", SqlDbType.BigInt)
        cmd.Parameters("SysUserID").Value = sysUserID
        Dim reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
        Return ProcessDataReader(reader)

    End Function


    Public Sub Delete(ByVal sysUserID As Int64)

        Dim cmd As SqlClient.SqlCommand = PrepareSpCommand("syslogin_DeleteByDbKey")
        cmd.Parameters.Add("SysUserID", SqlDbType.BigInt)
        cmd.Parameters("SysUserID").Value = sysUserID
        Dim rows As Integer = cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Items must implement IPersistentObject, or the assignment to persObj fails.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object
        Dim persObj As IPersistentObject = MyBase.AddNewCore()
        persObj.DBServer = _server
        Return persObj
    End Function

End Class


End Namespace
