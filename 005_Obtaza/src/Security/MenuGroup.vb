' Menu group entity whose MenuItems property reloads the group's items from the database on every
' read, keyed by SysMenuGroupNo.
Imports System.Data.SqlClient
Imports Obtaza.CodeBase.Data

Namespace Security
Public Class MenuGroup
    Inherits PersistentSysMenuGroup

    Public ReadOnly Property MenuItems() As MenuItems
        Get
            Dim items As New MenuItems
            items.Load(Me.SysMenuGroupNo)
            Return items
        End Get
    End Property

End Class
End Namespace
