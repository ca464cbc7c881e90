Imports System.Data
Imports System.Data.SqlClient

Imports Obtaza.CodeBase.Data
Imports Obtaza.Security.Views
Imports Obtaza.CodeBase.Attributes

Namespace Security
Public Class SysUser
    Inherits PersistentSysUser

    Public Event AssignLoginName(ByVal sender As Object, ByVal loginObject As SysLogin)

    ''' <summary>
    ''' For a user not yet saved (Added), this returns an empty collection without querying.
    ''' </summary>
    Public Function Roles() As UserRoleViews
        Dim assignedRoles As New UserRoleViews

        If Not Me.RowState = DataRowState.Added Then
            assignedRoles.Load(SysUserId)
        End If

        Return assignedRoles
    End Function

    Public Function MenuGroups() As RoleMenuGroupViews
        Dim sysRoleMenuGroups As New RoleMenuGroupViews

        ' Reason to open the connection here is so that a transaction is created
        ' Otherwise, in the procedure if a transaction is not found, it will create a new
        ' one. Creating one is fine, since it will be used there, but once it goes out of
        ' scope, the locks are removed. This causes a 'row has changed' error on the 
        ' reader row count
        Application.DataServer.Open()

        Dim cmd As New SqlCommand
        cmd.CommandText = "sysuser_SelectMenuGroup"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add("UserId", SqlDbType.Int)
        cmd.Parameters("UserId").Value = Me.SysUserId

        cmd.Connection = Application.DataServer.ActiveConnection
        ' The command joins the open DataServer transaction. SqlClient rejects a command on a
        ' connection that has a pending local transaction unless the command carries that
        ' transaction.
        cmd.Transaction = Application.DataServer.ActiveTransaction
        ' Note that the existing command is reused, without calling PrepareSpCommand, which
        ' is the usual mechanism to get a new command connected to the context
        sysRoleMenuGroups.Load(cmd)

        Return sysRoleMenuGroups
    End Function

    ''' <summary>
    ''' Same pattern as MenuGroups, filtered to a single menu group number.
    ''' </summary>
    Public Function MenuGroupItems(ByVal menuGroupNumber As Integer) As RoleMenuGroupItemViews
        Dim sysRoleMenuGroupItems As New RoleMenuGroupItemViews

        ' Reason to open the connection here is so that a transaction is created
        ' Otherwise, in the procedure if a transaction is not found, it will create a new
        ' one. Creating one is fine, since it will be used there, but once it goes out of
        ' scope, the locks are removed. This causes a 'row has changed' error on the 
        ' reader row count
        Application.DataServer.Open()

        Dim cmd As New SqlCommand

        cmd.CommandText = "sysuser_SelectMenuGroupItem"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add("UserId", SqlDbType.Int)
        cmd.Parameters("UserId").Value = Me.SysUserId
        cmd.Parameters.Add("MenuGroupNo", SqlDbType.Int)
        cmd.Parameters("MenuGroupNo").Value = menuGroupNumber
        cmd.Connection = Application.DataServer.ActiveConnection
        cmd.Transaction = Application.DataServer.ActiveTransaction

        ' Note that the existing command is reused, without calling PrepareSpCommand, which
        ' is the usual mechanism to get a new command connected to the context
        sysRoleMenuGroupItems.Load(cmd)

        Return sysRoleMenuGroupItems

    End Function


    ''' <summary>
    ''' Loads the logins for SysUserId and returns the first one. A saved user with no login row
    ''' fails on info(0).
    ''' </summary>
    <HiddenColumn()> _
    Public ReadOnly Property LoginDetails() As SysLogin
        Get
            Dim info As New SysLogins
            If RowState <> DataRowState.Added Then
                info.Load(SysUserId)
                Return info(0)
            Else
                Throw New InvalidOperationException("Property is not available when in object is in addmode")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Everything here runs in one transaction. On insert, a duplicate username is rejected, the
    ''' user is saved, and then its login is created. The new login is disabled, has a blank
    ''' password and PIN, and must change its password at the next logon. It has to be enabled and
    ''' given a password separately.
    ''' </summary>
    Public Overrides Sub Update()
        BeginTran()
        Try
            If _dataRowState = DataRowState.Added Then
                Dim items As New SysUsers
                ' The duplicate check applies only to inserts. Renaming an existing user to a name
                ' that is already taken is not checked here.
                If items.Exists(Username) Then
                    Throw New AvDuplicateUserNameException(Username)
                End If
            End If

            ' The state is captured before MyBase.Update, so the login step depends on the state
            ' the user had when saving began, not on any state the base update leaves behind.
            Dim retainRowState As DataRowState = Me.RowState
            MyBase.Update()
            Dim logins As New SysLogins
            If retainRowState = DataRowState.Added Then
                Dim login As SysLogin

                login = logins.AddNew
                ' SysUserId is read after MyBase.Update, so the login gets the id as it stands
                ' once the user row has been saved.
                login.SysUserID = SysUserId
                login.LoginName = Username
                ' We don't have a password yet, so blank until we actually assign a password
                login.PinNo = String.Empty
                login.Password = String.Empty
                login.Disabled = True
                login.AllowPasswordChange = True
                login.ChangePasswordOnNextLogon = True
                login.DateCreated = Date.Now
                login.ModifiedBy = Username
                login.Notes = My.Resources.NewLoginAutoDisabledMessage
                login.Update()

            End If
            CommitTran()


        Catch ex As Exception
            ' Rolls back the user row and the login together.
            RollBackTran()
            Throw ex
        End Try

    End Sub

End Class

Public Class UserRole
    Inherits PersistentSysUserRole

End Class

Public Class UserRoles
    Inherits PersistentSysUserRoleCollection(Of UserRole)

    Protected Overrides Function AddNewCore() As Object
        Dim item As UserRole = MyBase.AddNewCore
        item.RowState = DataRowState.Added
        Return item
    End Function

    ''' <summary>
    ''' Loads all role assignments of one user through sysuserrole_Select.
    ''' </summary>
    Public Overloads Function Load(ByVal userId As Integer) As Boolean
        ' We will call our own stored procedure here
        Dim cmd As SqlCommand

        cmd = PrepareSpCommand("sysuserrole_Select")
        cmd.Parameters.Add("UserId", SqlDbType.Int)
        cmd.Parameters("UserId").Value = userId

        Return Load(cmd)
    End Function

    ''' <summary>
    ''' The procedure runs through Load, so the result is Load's return value and any rows it
    ''' returns end up in this collection.
    ''' </summary>
    Public Overloads Function DeleteAll(ByVal userId As Integer) As Boolean
        ' We will call our own stored procedure here
        Dim cmd As SqlCommand

        cmd = PrepareSpCommand("sysuserrole_DeleteAllRoles")
        cmd.Parameters.Add("UserId", SqlDbType.Int)
        cmd.Parameters("UserId").Value = userId

        Return Load(cmd)

    End Function

    ''' <summary>
    ''' Removes every user from the given role. It always returns Nothing, which converts to False
    ''' as a Boolean.
    ''' </summary>
    Public Overloads Function RemoveUserFromRole(ByVal roleID As Integer) As Boolean

        ' We will call our own stored procedure here
        Dim cmd As SqlCommand

        cmd = PrepareSpCommand("sysuserrole_RemoveAllUserFromRole")
        cmd.Parameters.Add("RoleId", SqlDbType.Int)
        cmd.Parameters("RoleId").Value = roleID

        cmd.ExecuteNonQuery()
        Return Nothing
    End Function

    Public Sub New()
        MyBase.New(Application.DataServer)
    End Sub


End Class

Public Class SysUsers
    Inherits PersistentSysUserCollection(Of SysUser)

    Public Sub New()
        MyBase.New(Application.DataServer)
    End Sub

    Protected Overrides Function AddNewCore() As Object
        Dim item As SysUser = MyBase.AddNewCore
        item.RowState = DataRowState.Added
        Return item
    End Function

    ''' <summary>
    ''' Counts rows in _tableName that match the name. A Nothing name is compared as an empty
    ''' string.
    ''' </summary>
    Public Function Exists(userName As String) As Boolean
        Dim cmdText As String = String.Format("SELECT Count(*) FROM {0} WHERE UserName=@UserName", _tableName)

        Dim cmd As SqlCommand = CType(PrepareTextCommand(cmdText), SqlCommand)
        cmd.Parameters.AddWithValue("@UserName", If(userName, String.Empty))

        Dim result As Object = cmd.ExecuteScalar()

        If result > 0 Then
            Return True
        End If

        Return False
    End Function


End Class

End Namespace
