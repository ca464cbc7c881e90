Imports System.Data.SqlClient

Namespace Security.Views
    ''' <summary>
    ''' A role's menu group with the group's text, as sysrolemenugroup_Select and
    ''' sysuser_SelectMenuGroup return it.
    ''' </summary>
    Public Class RoleMenuGroupView
        Inherits RoleMenuGroup

        Private _menuText As String = String.Empty

        Public ReadOnly Property MenuText() As String
            Get
                Return _menuText
            End Get
        End Property

        Protected Overrides Sub Populate(ByVal reader As SqlDataReader)
            MyBase.Populate(reader)
            _menuText = CStr(reader("MenuText"))
        End Sub
    End Class

    Public Class RoleMenuGroupViews
        Inherits PersistentSysRoleMenuGroupCollection(Of RoleMenuGroupView)

        Public Sub New()
            MyBase.New(Application.DataServer)
        End Sub

        Public Overloads Function Load(ByVal roleId As Integer) As Boolean
            Dim cmd As SqlCommand = PrepareSpCommand("sysrolemenugroup_Select")
            cmd.Parameters.Add("RoleId", SqlDbType.Int).Value = roleId
            Return Load(cmd)
        End Function
    End Class

    ''' <summary>
    ''' The menu items granted to a role within one menu group, with the items' texts.
    ''' </summary>
    Public Class RoleMenuGroupItemViews
        Inherits PersistentSysRoleMenuGroupItemCollection(Of RoleMenuGroupItemView)

        Public Sub New()
            MyBase.New(Application.DataServer)
        End Sub

        Public Overloads Function Load(ByVal roleId As Integer, ByVal menuGroupNo As Integer) As Boolean
            Dim cmd As SqlCommand = PrepareSpCommand("sysrolemenugroupitem_Select")
            cmd.Parameters.Add("RoleId", SqlDbType.Int).Value = roleId
            cmd.Parameters.Add("MenuGroupNo", SqlDbType.Int).Value = menuGroupNo
            Return Load(cmd)
        End Function
    End Class
End Namespace
