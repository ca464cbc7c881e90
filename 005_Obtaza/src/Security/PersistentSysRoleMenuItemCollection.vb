' Collection class for the [SysRoleMenuItem] table, with no per-row class in this file. It loads
' all rows through a select-all procedure or one row by the key of role, menu group and menu item
' numbers, and can delete by that key directly. Key operations build their stored-procedure
' commands by hand on the server's active connection and transaction. New items receive the same
' server.
#Region "Generated Code 22-11 (Thu) 2007"

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Obtaza.Data.Core

Namespace Security

#Region "Persistent Class Collection Code"

    Public Class PersistentSysRoleMenuItemCollection(Of T)
        Inherits BaseDataObjectCollection(Of T)

        Public Sub New(ByVal serverConnection As ServerConnection)
            MyBase.New(serverConnection)
            _tableName = "[SysRoleMenuItem]"
        End Sub
        ''' <summary>
        ''' Leaves _tableName unset, unlike the constructor that takes a ServerConnection.
        ''' </summary>
        Public Sub New()

        End Sub

        Public Overloads Function Load() As Boolean

            Dim reader As SqlDataReader
            reader = _server.ExecuteProcAndReturnReader("sysrolemenuitem_SelectAll")
            Return ProcessReader(reader)

        End Function
        ''' <summary>
        ''' The ProcessReader result is returned directly, with no no-data exception, unlike the key
        ''' load in the menu group item collection.
        ''' </summary>
        Public Overloads Function Load(ByVal sysRoleId As Int32, ByVal sysMenuGroupNo As Int32, ByVal sysMenuItemNo As Int32) As Boolean

            Dim reader As SqlDataReader
            Dim cmd As New SqlCommand
            With cmd
                .CommandType = CommandType.StoredProcedure
                .CommandText = "sysrolemenuitem_SelectByDbKey"
                .Connection = _server.ActiveConnection
                .Transaction = _server.ActiveTransaction
                .Parameters.Add("SysRoleId", SqlDbType.Int)
                .Parameters("SysRoleId").Value = sysRoleId
                .Parameters.Add("SysMenuGroupNo", SqlDbType.Int)
                .Parameters("SysMenuGroupNo").Value = sysMenuGroupNo
                .Parameters.Add("SysMenuItemNo", SqlDbType.Int)
                .Parameters("SysMenuItemNo").Value = sysMenuItemNo

                reader = .ExecuteReader()
            End With
            Return ProcessReader(reader)
        End Function
        ''' <summary>
        ''' Runs the delete at once by key, inside the server's active transaction if there is one.
        ''' </summary>
        Public Sub Delete(ByVal sysRoleId As Int32, ByVal sysMenuGroupNo As Int32, ByVal sysMenuItemNo As Int32)
            Dim cmd As New SqlCommand
            Dim rowsAffected As Integer

            With cmd
                .CommandType = CommandType.StoredProcedure
                .CommandText = "sysrolemenuitem_DeleteByDbKey"
                .Connection = _server.ActiveConnection
                .Transaction = _server.ActiveTransaction
                .Parameters.Add("SysRoleId", SqlDbType.Int)
                .Parameters("SysRoleId").Value = sysRoleId
                .Parameters.Add("SysMenuGroupNo", SqlDbType.Int)
                .Parameters("SysMenuGroupNo").Value = sysMenuGroupNo
                .Parameters.Add("SysMenuItemNo", SqlDbType.Int)
                .Parameters("SysMenuItemNo").Value = sysMenuItemNo

                rowsAffected = .ExecuteNonQuery()
            End With
        End Sub

        ''' <summary>
        ''' Hands each new item the collection's _server so it can be saved through the same
        ''' connection.
        ''' </summary>
        Protected Overrides Function AddNewCore() As Object
            Dim obj As IPersistentObject = CType(MyBase.AddNewCore(), IPersistentObject)
            obj.DBServer = _server
            Return obj
        End Function
    End Class
#End Region

End Namespace

#End Region
