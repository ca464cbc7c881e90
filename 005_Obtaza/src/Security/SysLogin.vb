' Login records and their collection. SysLogin exposes the decrypted password and wraps four
' stored procedures (enable, disable, change password, log out), each of which throws when no row
' is affected. Enable and disable run on the data server's active connection and close the data
' server afterwards. Change password and log out open a fresh connection and close only that one.
' SysLogins adds loading by login name and a table of logged-in users.
Imports System.Data.SqlClient
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography

Imports Obtaza.CodeBase.Data
Imports Obtaza.CodeBase.Utils

Namespace Security
Public Class SysLogin
    Inherits PersistentSysLogin

    ''' <summary>
    ''' Decrypts the stored password with DataProtectionService. An empty stored value is returned
    ''' untouched. If decryption throws, the stored text is returned as is, which covers rows saved
    ''' as plain text.
    ''' </summary>
    Public ReadOnly Property PasswordRaw() As String
        Get
            'Return the raw password
            'NOTE: Do not make this available to the UI

            If Password = String.Empty Then Return Password

            Dim protector As New DataProtectionService
            Dim raw As String

            'Decrypt the text
            Try
                raw = protector.Decrypt(Password)
            Catch ex As Exception
                'This password was stored before introduction of available PinNo, so it is stored
                ' in plain text in the db. Return it since it's not encrypted.
                raw = Password
            End Try

            Return raw
        End Get
    End Property

    ''' <summary>
    ''' Sends SysUserID and ModifiedBy as named parameters. A zero row count is raised as an
    ''' exception, so True means at least one row changed.
    ''' </summary>
    Public Overloads Function EnableAccount() As Boolean

        Try
            'Start calling the syslogin_EnableAccount procedure
            'This will be using named parameters for added clarity
            Dim cmd As New SqlCommand
            cmd.CommandText = "syslogin_EnableAccount"
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = Application.DataServer.ActiveConnection
            cmd.Parameters.Add("UserId", SqlDbType.Int)
            cmd.Parameters.Add(FIELD_MODIFIEDBY, SqlDbType.VarChar)
            cmd.Parameters("UserId").Value = SysUserID
            cmd.Parameters(FIELD_MODIFIEDBY).Value = ModifiedBy

            Dim rows As Integer

            rows = cmd.ExecuteNonQuery()
            If rows = 0 Then
                Throw New Exception("call to syslogin_EnableAccount returned 0")
            End If

            Return True

        Catch ex As Exception
            Throw ex

        Finally
            ' Runs whether the call succeeded or threw, closing the shared data server's
            ' connection in both cases.
            Application.DataServer.Close()
        End Try

    End Function

    ''' <summary>
    ''' Same pattern as EnableAccount, with Notes added as a VarChar parameter of size 255.
    ''' </summary>
    Public Overloads Function DisableAccount() As Boolean

        Try
            'Start calling the syslogin_DisableAccount procedure
            'This will be using named parameters for added clarity
            Dim cmd As New SqlCommand
            cmd.CommandText = "syslogin_DisableAccount"
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = Application.DataServer.ActiveConnection
            cmd.Parameters.Add("UserId", SqlDbType.Int)
            cmd.Parameters.Add(FIELD_MODIFIEDBY, SqlDbType.VarChar)
            cmd.Parameters.Add(FIELD_NOTES, SqlDbType.VarChar, 255)
            cmd.Parameters("UserId").Value = SysUserID
            cmd.Parameters(FIELD_MODIFIEDBY).Value = ModifiedBy
            cmd.Parameters(FIELD_NOTES).Value = Notes

            Dim rows As Integer

            rows = cmd.ExecuteNonQuery()
            If rows = 0 Then
                Throw New Exception("call to syslogin_DisableAccount returned 0")
            End If

            Return True

        Catch ex As Exception
            Throw ex

        Finally
            Application.DataServer.Close()
        End Try

    End Function

    ''' <summary>
    ''' Validation uses the trimmed text but the untrimmed text is encrypted. For example, "  abc "
    ''' passes with length 3 and is stored with its spaces. A null newPassword fails on Trim before
    ''' any database work starts.
    ''' </summary>
    Public Overloads Function ChangePassword(ByVal newPassword As String) As Boolean
        Dim Connection As SqlConnection = Nothing

        'Validate new password
        If newPassword.Trim.Length = 0 Then
            Throw New Exception("New password cannot be blank")
        End If

        ' For example, a 12-character password is rejected here, before a connection is opened.
        If newPassword.Trim.Length > 10 Then
            Throw New Exception("Max length for password allowed is only 10 characters")
        End If


        ' Uses its own new connection rather than the shared active one, and the Finally block
        ' closes only that connection.
        Try

            'Get a connection
            Connection = Application.DataServer.GetNewConnection

            'Start calling the syslogin_ChangePassword procedure
            Dim cmd As New SqlCommand
            cmd.CommandText = "syslogin_ChangePassword"
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = Connection
            cmd.Parameters.Add("UserId", SqlDbType.Int)
            cmd.Parameters.Add(FIELD_MODIFIEDBY, SqlDbType.VarChar)
            cmd.Parameters.Add("PassChars", SqlDbType.VarChar)
            cmd.Parameters("UserId").Value = SysUserID
            ' ModifiedBy is filled with this login's own LoginName, not the ModifiedBy property
            ' that enable and disable send.
            cmd.Parameters(FIELD_MODIFIEDBY).Value = LoginName
            Dim protector As New DataProtectionService
            ' Only the encrypted form reaches the database; PasswordRaw reverses it with the same
            ' service.
            cmd.Parameters("PassChars").Value = protector.Encrypt(newPassword)

            Dim rows As Integer
            rows = cmd.ExecuteNonQuery()
            If rows = 0 Then
                Throw New Exception("call to syslogin_ChangePassword returned 0")
            End If

            Return True

        Catch ex As Exception
            Throw ex

        Finally
            If Connection IsNot Nothing Then Connection.Close()
        End Try

    End Function

    ''' <summary>
    ''' Runs syslogin_LogOutUser for SysUserID on a fresh connection. No affected rows is raised as
    ''' an exception.
    ''' </summary>
    Public Overloads Function LogOutUser() As Boolean
        Dim Connection As SqlConnection = Nothing

        Try

            'Get a connection
            Connection = Application.DataServer.GetNewConnection

            'Start calling the syslogin_LogOutUser procedure
            Dim cmd As New SqlCommand
            cmd.CommandText = "syslogin_LogOutUser"
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = Connection
            cmd.Parameters.Add("UserId", SqlDbType.Int)
            cmd.Parameters("UserId").Value = SysUserID

            Dim rows As Integer
            rows = cmd.ExecuteNonQuery()
            If rows = 0 Then
                Throw New Exception("call to syslogin_LogOutUser returned 0")
            End If

            Return True

        Catch ex As Exception
            Throw ex

        Finally
            If Connection IsNot Nothing Then Connection.Close()
        End Try


    End Function

End Class

Public Class SysLogins
    Inherits PersistentSysLoginCollection(Of SysLogin)

    ''' <summary>
    ''' Gives new items the Added row state.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object
        Dim item As SysLogin = MyBase.AddNewCore
        item.RowState = DataRowState.Added
        Return item
    End Function

    Public Sub New()
        MyBase.New(Application.DataServer)
    End Sub

    ''' <summary>
    ''' Loads by login name (VarChar of 30) through syslogin_SelectByName instead of by id.
    ''' </summary>
    Public Overloads Sub Load(ByVal loginName As String)
        ' Call the syslogin.Load
        Dim cmd As SqlCommand

        cmd = PrepareSpCommand("syslogin_SelectByName")
        cmd.Parameters.Add("LoginName", SqlDbType.VarChar, 30)
        cmd.Parameters("LoginName").Value = loginName

        MyBase.Load(cmd)
    End Sub

    ''' <summary>
    ''' Returns an untyped DataTable named Logins, filled by a data adapter, rather than SysLogin
    ''' objects.
    ''' </summary>
    Public Function GetAllLoggedInUsers() As DataTable
        Dim cmd As SqlCommand
        Dim adapter As SqlDataAdapter
        Dim source As New DataTable("Logins")

        ' Call the syslogin_SelectAllLoggedInUsers
        cmd = PrepareSpCommand("syslogin_SelectAllLoggedInUsers")
        adapter = New SqlDataAdapter(cmd)
        adapter.Fill(source)

        Return source
    End Function
End Class

End Namespace
