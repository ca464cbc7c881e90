'****************************************************************************************
' Class: PersistentSysEventEntryCollection
'****************************************************************************************
Imports System.Data.SqlClient

Imports Obtaza.Data.Core

''' <summary>
''' Generic collection of persistent event entries bound to the [SysEventEntry] table; T needs a
''' parameterless constructor and IPersistentObject so the base class can create items and this
''' class can hand each new one the database server.
''' </summary>
Public Class PersistentSysEventEntryCollection(Of T As {New, IPersistentObject}) : _
Inherits Data.Core.BaseDataObjectCollection(Of T)
    '****************************************************************************************
    'Constructor
    '****************************************************************************************
    Public Sub New(ByVal serverConnection As ServerConnection)
        MyBase.New(serverConnection)
        ' Set after the base constructor runs, so the text query in Load and the exception raised
        ' by ProcessDataReader both use this bracketed table name.
        _tableName = "[SysEventEntry]"
    End Sub

    Public Function Load() As Boolean
        Dim reader As SqlDataReader
        ' An empty _defaultOrderBy selects all rows through the stored procedure. Otherwise the
        ' clause is appended verbatim, so "ORDER BY StartTime" yields "Select * From
        ' [SysEventEntry] ORDER BY StartTime", and the value must carry its own ORDER BY keyword.
        If _defaultOrderBy = String.Empty Then
            reader = _server.ExecuteProcAndReturnReader("sysevententry_SelectAll")
        Else
            Dim command As SqlCommand = _
                CType(PrepareTextCommand(String.Format("Select * From {0} {1}", _tableName, _defaultOrderBy)), SqlCommand)
            reader = command.ExecuteReader
        End If
        ' ProcessReader's result is returned directly here, so _throwNoDataException is not
        ' consulted when no rows come back.
        Return (ProcessReader(reader))
    End Function

    Private Function ProcessDataReader(ByVal reader As System.Data.SqlClient.SqlDataReader) As Boolean
        If Not ProcessReader(reader) Then
            ' A failed read throws with the table name only when _throwNoDataException is set;
            ' otherwise the caller just gets False.
            If _throwNoDataException Then
                Throw New AvLoadFailedException(_tableName)
            Else
                Return False
            End If
        End If
        Return True
    End Function

    '****************************************************************************************
    'Load: Load by SysEventID
    '****************************************************************************************
    Public Function Load(ByVal sysEventID As Integer) As Boolean
        Dim command As SqlCommand = PrepareSpCommand("sysevententry_SelectByDbKey")
        command.Parameters.Add("SysEventID", SqlDbType.Int)
        command.Parameters("SysEventID").Value = sysEventID
        Return ProcessDataReader(command.ExecuteReader)
    End Function

    '****************************************************************************************
    'Delete: Delete by SysEventID
    '****************************************************************************************
    Public Sub Delete(ByVal sysEventID As Integer)
        Dim command As SqlCommand = _
            PrepareSpCommand("sysevententry_DeleteByDbKey")
        command.Parameters.Add("SysEventID", SqlDbType.Int)
        command.Parameters("SysEventID").Value = sysEventID
        Dim rows As Integer = command.ExecuteNonQuery
    End Sub

    '***************************************************************************************
    'AddNew - This specialized to externally set the database server if no database reference
    'is passed in to the collection constructor from the object factory.
    '***************************************************************************************
    Protected Overrides Function AddNewCore() As Object
        ' The base creates the item; assigning the collection's _server lets the new entry persist
        ' through the same connection.
        Dim newEntry As IPersistentObject = CType(MyBase.AddNewCore(), IPersistentObject)
        newEntry.DBServer = _server
        Return newEntry
    End Function

End Class
