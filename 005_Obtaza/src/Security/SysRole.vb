' Role entities and their collections. A role's menu groups, and a role menu group's items, are
' view collections reloaded on each property read. RoleMenuGroups can load one role's groups or
' delete all of its group links. SysRoles.Delete combines that with UserRoles.RemoveUserFromRole
' inside one data server transaction, so the role row goes only together with its links.
Imports System.Data.SqlClient

Imports Obtaza.Security.Views
Imports Obtaza.CodeBase.Data

Namespace Security
Public Class SysRole
    Inherits PersistentSysRole

    Private _menuGroups As RoleMenuGroups

    ''' <summary>
    ''' Each read builds and loads a new RoleMenuGroupViews for SysRoleID, so data saved elsewhere
    ''' shows on the next read.
    ''' </summary>
    Public ReadOnly Property MenuGroups() As RoleMenuGroupViews
        Get
            Dim groupViews As New RoleMenuGroupViews
            groupViews.Load(SysRoleID)
            Return groupViews
        End Get
    End Property

    Public Overrides Sub Update()
        MyBase.Update()
    End Sub

End Class

Public Class RoleMenuGroup
    Inherits PersistentSysRoleMenuGroup

    Public ReadOnly Property MenuGroupItems() As RoleMenuGroupItemViews
        Get
            Dim itemViews As New RoleMenuGroupItemViews
            ' Items are selected by the pair of role id and menu group number, not by group alone.
            itemViews.Load(Me.SysRoleId, Me.SysMenuGroupNo)
            Return itemViews
        End Get
    End Property
End Class

Public Class RoleMenuGroupItem
    Inherits PersistentSysRoleMenuGroupItem

End Class

Public Class RoleMenuGroupItems
    Inherits PersistentSysRoleMenuGroupItemCollection(Of RoleMenuGroupItem)

    Protected Overrides Function AddNewCore() As Object
        Dim item As RoleMenuGroupItem = MyBase.AddNewCore
        item.RowState = DataRowState.Added
        Return item
    End Function

    Public Sub New()
        MyBase.New(Application.DataServer)
    End Sub

End Class

Public Class RoleMenuGroups
    Inherits PersistentSysRoleMenuGroupCollection(Of RoleMenuGroup)

    Protected Overrides Function AddNewCore() As Object
        Dim item As RoleMenuGroup = MyBase.AddNewCore
        item.RowState = DataRowState.Added
        Return item
    End Function

    Public Sub New()
        MyBase.New(Application.DataServer)
    End Sub

    Public Overloads Function Load(ByVal roleId As Integer) As Boolean
        ' This utilises a unique procedure - sysrolemenugroup_Select
        ' This reads only one table for the db, but supplies a joined to the
        ' SysMenuGroup table.
        ' This is used for initialising a treeview control when creating groups
        ' forms for sysroles
        Dim cmd As SqlCommand

        cmd = PrepareSpCommand("sysrolemenugroup_Select")
        cmd.Parameters.Add("RoleId", SqlDbType.Int)
        cmd.Parameters("RoleId").Value = roleId
        Return ProcessReader(cmd.ExecuteReader)
    End Function

    ''' <summary>
    ''' Removes all menu group links of the role in one procedure call without loading them. The row
    ''' count is ignored, so a role with no links does not throw.
    ''' </summary>
    Public Overloads Sub Delete(ByVal sysRoleId As Integer)
        Dim cmd As SqlCommand

        cmd = PrepareSpCommand("sysrolemenugroup_DeleteAll")
        cmd.Parameters.Add("SysRoleId", SqlDbType.Int)
        cmd.Parameters("SysRoleId").Value = sysRoleId

        cmd.ExecuteNonQuery()

    End Sub

End Class


Public Class SysRoles
    Inherits PersistentSysRoleCollection(Of SysRole)

    Protected Overrides Function AddNewCore() As Object
        Dim item As SysRole = MyBase.AddNewCore
        item.RowState = DataRowState.Added
        Return item
    End Function

    Public Sub New()
        MyBase.New(Application.DataServer)
    End Sub

    ''' <summary>
    ''' Order is menu group links, then user assignments, then the role itself. A failure at any
    ''' step rolls back all three and rethrows.
    ''' </summary>
    Public Overloads Sub Delete(ByVal sysRoleId As Integer)
        Try
            Application.DataServer.BeginTransaction()

            ' Also delete all items under this subhead
            Dim roleMenuGroups As New RoleMenuGroups
            roleMenuGroups.Delete(sysRoleId)

            ' When deleting a role, first remove users that are assigned to this role
            Dim userRoles As New UserRoles
            userRoles.RemoveUserFromRole(sysRoleId)

            MyBase.Delete(sysRoleId)

            Application.DataServer.Commit()

        Catch ex As Exception
            Application.DataServer.Rollback()
            Throw ex
        End Try
    End Sub

End Class
End Namespace
