' Loads SysCompany rows into a typed collection and deletes them by key, all through the server
' connection passed to the constructor. Both Load overloads get a data reader, and ProcessReader
' fills the collection from it. The keyed Load also goes through ProcessDataReader, which can turn
' an empty result into an exception. New items are given the same server.
Namespace Security
Partial Public Class PersistentSysCompanyCollection(Of T)
    Inherits Obtaza.Data.Core.BaseDataObjectCollection(Of T)

    Sub New(ByVal serverConnection As Obtaza.Data.Core.ServerConnection)
        MyBase.New(serverConnection)

        _tableName = "[SysCompany]"
    End Sub

    Public Overloads Function Load() As Boolean
        Dim reader As SqlClient.SqlDataReader

        ' An empty _defaultOrderBy uses the stored procedure; otherwise _tableName and the order
        ' clause are joined into a text query.
        If _defaultOrderBy = String.Empty Then
            reader = _server.ExecuteProcAndReturnReader("syscompany_SelectAll")
        Else
            Dim command As SqlClient.SqlCommand
            command = PrepareTextCommand(String.Format("Select * From {0} {1}", _tableName, _defaultOrderBy))
            reader = command.ExecuteReader()
        End If

        'load the collection
        Return ProcessReader(reader)
    End Function

    ''' <summary>
    ''' This returns True when ProcessReader succeeds. Otherwise it throws if _throwNoDataException
    ''' is set, or else returns False.
    ''' </summary>
    Private Function ProcessDataReader(ByVal reader As System.Data.SqlClient.SqlDataReader) As Boolean
        If ProcessReader(reader) = False Then
            If _throwNoDataException = True Then
                Throw New Obtaza.Data.Core.AvLoadFailedException(_tableName)
            Else
                Return False
            End If
        Else
            Return True
        End If
    End Function

    Public Overloads Function Load(ByVal sysCompanyID As Integer) As Boolean
        Dim command As SqlClient.SqlCommand
        command = PrepareSpCommand("syscompany_SelectByDbKey")
        command.Parameters.Add("SysCompanyID", SqlDbType.Int)
        command.Parameters("SysCompanyID").Value = sysCompanyID
        Return ProcessDataReader(command.ExecuteReader())
    End Function

    Public Sub Delete(ByVal sysCompanyID As Integer)
        Dim command As SqlClient.SqlCommand
        command = PrepareSpCommand("syscompany_DeleteByDbKey")
        command.Parameters.Add("SysCompanyID", SqlDbType.Int)
        command.Parameters("SysCompanyID").Value = sysCompanyID
        Dim rows As Integer
        rows = command.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Each item added here shares this collection's _server as its DBServer.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object
        Dim newItem As Obtaza.Data.Core.IPersistentObject
        newItem = MyBase.AddNewCore()
        newItem.DBServer = _server
        Return newItem
    End Function


End Class
End Namespace
