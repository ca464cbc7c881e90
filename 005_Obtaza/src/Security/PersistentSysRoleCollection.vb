Imports System.Data.SqlClient

Imports Obtaza.Data.Core

Namespace Security

    ''' <summary>
    ''' Typed collection of SysRole rows sharing one server connection.
    ''' </summary>
    Public Class PersistentSysRoleCollection(Of T)
        Inherits BaseDataObjectCollection(Of T)


#Region " Construction "

        '* Name: New
        '* Inputs: Server connection
        '* Returns: NA
        '* Description: initialize members to default values

        Public Sub New(ByVal serverConnection As ServerConnection)
            MyBase.New(serverConnection)

            ' Used in the ORDER BY query and in AvLoadFailedException.
            _tableName = PersistentSysRole.TABLE_NAME
        End Sub


#End Region

#Region " Select "

        '* Name: Load
        '* Inputs: None
        '* Returns: Boolean
        '* Description: Load data from DR
        '* Logic:  proc sql with no parameters. Returns all records.

        Public Overloads Function Load() As Boolean
            Dim reader As SqlDataReader

            ' With no default order, the stored procedure is used. Otherwise a text query is
            ' built.
            If _defaultOrderBy = String.Empty Then
                reader = _server.ExecuteProcAndReturnReader("sysrole_SelectAll")
            Else
                ' The clause is appended verbatim, so it must be complete. Example: "ORDER BY
                ' RoleName" gives "Select * From [SysRole] ORDER BY RoleName".
                Dim cmd As SqlCommand = PrepareTextCommand(String.Format("Select * From {0} {1}", _tableName, _defaultOrderBy))
                reader = cmd.ExecuteReader()
            End If

            ' Unlike Load(sysRoleID), an empty result returns False and never throws.
            Return ProcessReader(reader)
        End Function

        '* Name: ProcessDataReader
        '* Inputs: SqlDataReader
        '* Returns: Boolean
        '* Exceptions: AvLoadFailedException
        '* Description:  A method to project the columns from the DR

        Private Function ProcessDataReader(ByVal reader As SqlDataReader) As Boolean

            If Not ProcessReader(reader) Then
                ' Throws only when configured to. Otherwise reports the empty result as False.
                If _throwNoDataException Then
                    Throw New AvLoadFailedException(_tableName)
                End If
                Return False
            End If

            Return True
        End Function


        '* Name: Load
        '* Inputs: Field(s)
        '* Returns: Boolean
        '* Exceptions: AvLoadFailedException
        '* Description: Load data from DR
        '* Logic:  proc sql with one parameter. Expects one DR.

        Public Overloads Function Load(ByVal sysRoleID As Integer) As Boolean

            Dim cmd As SqlCommand = PrepareSpCommand("sysrole_SelectByDbKey")

            cmd.Parameters.Add("SysRoleID", SqlDbType.Int)
            cmd.Parameters("SysRoleID").Value = sysRoleID

            ' Throws AvLoadFailedException or returns False when no row matches, depending on
            ' _throwNoDataException.
            Return ProcessDataReader(cmd.ExecuteReader())

        End Function

#End Region

#Region " Delete "


        '* Name: Delete
        '* Inputs: PK
        '* Returns: None
        '* Description: Delete records
        '* Logic:  proc sql with one parameter. deletes one record.

        Public Sub Delete(ByVal sysRoleID As Integer)
            ' Runs at once, independent of any loaded item's row state.
            Dim cmd As SqlCommand = PrepareSpCommand("sysrole_DeleteByDbKey")

            cmd.Parameters.Add("SysRoleID", SqlDbType.Int)
            cmd.Parameters("SysRoleID").Value = sysRoleID

            Dim rowsAffected As Integer = cmd.ExecuteNonQuery

        End Sub

#End Region

#Region " AddNewCore "

        Protected Overrides Function AddNewCore() As Object
            Dim iPersistant As IPersistentObject = CType(MyBase.AddNewCore, IPersistentObject)
            ' Gives items added through binding the collection's server so they can be saved
            ' without further setup.
            iPersistant.DBServer = _server
            Return iPersistant
        End Function

#End Region

    End Class

End Namespace
