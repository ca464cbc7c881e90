' Reads and deletes rows of the [SysProgram] table through a typed collection that relies on the
' base class for its connection, command helpers and reader processing. Both Load overloads pass
' their SqlDataReader to ProcessReader to fill the collection, but only the keyed Load goes
' through ProcessDataReader, where an empty result can raise an exception. Items added through
' AddNewCore get the collection's server.
Option Explicit On 

Imports Obtaza.Data.Core
Imports System.Data.SqlClient

Namespace Windows.Forms
Public Class PersistentSysProgramCollection(Of T)
    Inherits Obtaza.Data.Core.BaseDataObjectCollection(Of T)

    Public Sub New(ByVal serverConnection As Obtaza.Data.Core.ServerConnection)
        MyBase.New(serverConnection)
        ' Kept in brackets so the name can be spliced into the text SQL of Load as it stands.
        _tableName = "[SysProgram]"
    End Sub

#Region " Load/Save "

    ' Select With No Where Clause, Used For Selecting All
    Public Overloads Function Load() As Boolean
        Dim Reader As SqlDataReader

        ' An empty order clause selects the stored procedure; otherwise _defaultOrderBy is
        ' appended verbatim, so "ORDER BY Name" yields "Select * From [SysProgram] ORDER BY Name".
        If _defaultOrderBy = String.Empty Then
            ' Use Stored Procedure
            Reader = _server.ExecuteProcAndReturnReader("sysprogram_SelectAll")
        Else
            ' Use Text SQL
            Dim Command As SqlCommand = PrepareTextCommand(String.Format("Select * From {0} {1}", _tableName, _defaultOrderBy))
            Reader = Command.ExecuteReader
        End If

        ' Calls ProcessReader directly, so unlike the keyed Load this path never throws when
        ' ProcessReader reports False.
        Return ProcessReader(Reader)
    End Function

    Private Function ProcessDataReader(ByVal reader As SqlDataReader) As Boolean
        If ProcessReader(reader) = False Then
            ' When ProcessReader reports False, this flag chooses between raising
            ' AvLoadFailedException with the table name and returning False.
            If _throwNoDataException Then
                Throw New Obtaza.Data.Core.AvLoadFailedException(_tableName)
            Else
                Return False
            End If
        Else
            Return True
        End If
    End Function

    ' Select With Where Clause, Used For Primary Key With One Value
    Public Overloads Function Load(ByVal sysProgramID As Integer) As Boolean
        Dim Command As SqlCommand

        Command = PrepareSpCommand("sysprogram_SelectByDbKey")
        Command.Parameters.Add("SysProgramID", SqlDbType.Int)
        Command.Parameters("SysProgramID").Value = sysProgramID
        Return ProcessDataReader(Command.ExecuteReader)
    End Function

    ' Delete With Where Clause, Used For Primary Key With One Value
    Public Sub Delete(ByVal sysProgramID As Integer)
        Dim Command As SqlCommand
        Dim Result As Integer

        Command = PrepareSpCommand("sysprogram_DeleteByDbKey")
        Command.Parameters.Add("SysProgramID", SqlDbType.Int)
        Command.Parameters("SysProgramID").Value = sysProgramID
        Result = Command.ExecuteNonQuery()
    End Sub

#End Region

    ' Return New Persistent Object
    Protected Overrides Function AddNewCore() As Object
        Dim Sys As Obtaza.Data.Core.IPersistentObject

        ' The cast fails at run time unless T implements IPersistentObject; setting DBServer lets
        ' the new item reach the database through the collection's connection.
        Sys = CType(MyBase.AddNewCore(), Obtaza.Data.Core.IPersistentObject)
        Sys.DBServer = _server

        Return Sys
    End Function

End Class
End Namespace
