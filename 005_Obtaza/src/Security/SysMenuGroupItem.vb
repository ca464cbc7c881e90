' Menu item entity plus collections for menu items and menu groups, all on the shared data server.
' MenuItems.Load reads the items of one group and is what MenuGroup.MenuItems calls.
Imports System.Data.SqlClient
Imports Obtaza.CodeBase.Data

Namespace Security
Public Class MenuItem
    Inherits PersistentSysMenuGroupItem

End Class

Public Class MenuItems
    Inherits PersistentSysMenuGroupItemCollection(Of MenuItem)

    Protected Overrides Function AddNewCore() As Object
        Dim item As MenuItem = MyBase.AddNewCore
        item.RowState = DataRowState.Added
        Return item
    End Function

    Public Overloads Function Load(ByVal groupNo As Integer) As Boolean
        ' Call the sysmenugroupitem_Select
        Dim cmd As SqlCommand

        cmd = PrepareSpCommand("sysmenugroupitem_Select")
        cmd.Parameters.Add("SysMenuGroupNo", SqlDbType.Int)
        cmd.Parameters("SysMenuGroupNo").Value = groupNo
        ' The reader goes straight to ProcessReader, and its Boolean becomes Load's result.
        Return ProcessReader(cmd.ExecuteReader)
    End Function

    Public Sub New()
        MyBase.New(Application.DataServer)
    End Sub
End Class

Public Class MenuGroups
    Inherits PersistentSysMenuGroupCollection(Of MenuGroup)

    Public Sub New()
        MyBase.New(Application.DataServer)
    End Sub

    Protected Overrides Function AddNewCore() As Object
        Dim item As MenuGroup = MyBase.AddNewCore
        item.RowState = DataRowState.Added
        Return item
    End Function

End Class
End Namespace
