Imports System.Data.SqlClient

Namespace Security.Views
    ''' <summary>
    ''' A user's role assignment with the role's name, as sysuserrole_Select returns it.
    ''' </summary>
    Public Class UserRoleView
        Inherits UserRole

        Private _roleName As String = String.Empty

        Public ReadOnly Property RoleName() As String
            Get
                Return _roleName
            End Get
        End Property

        Protected Overrides Sub Populate(ByVal reader As SqlDataReader)
            MyBase.Populate(reader)
            _roleName = CStr(reader("RoleName"))
        End Sub
    End Class

    Public Class UserRoleViews
        Inherits PersistentSysUserRoleCollection(Of UserRoleView)

        Public Sub New()
            MyBase.New(Application.DataServer)
        End Sub

        Public Overloads Function Load(ByVal userId As Integer) As Boolean
            Dim cmd As SqlCommand = PrepareSpCommand("sysuserrole_Select")
            cmd.Parameters.Add("UserId", SqlDbType.Int).Value = userId
            Return Load(cmd)
        End Function
    End Class
End Namespace
