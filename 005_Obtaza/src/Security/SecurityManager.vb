Imports Obtaza.Data.Core
Imports System.Windows.Forms
Imports Obtaza.Common.UI.Forms


Namespace Security
    ''' <summary>
    ''' Drives sign-in and sign-out against the login table through the shared
    ''' Application.DataServer; most methods open that connection first and close it in Finally, so
    ''' callers need not manage it.
    ''' </summary>
    Public Class SecurityManager

        ''' <summary>
        ''' Reads the current token's identity; it throws if no token has been stored yet or if the
        ''' identity is not a UserIdentity.
        ''' </summary>
        Friend Shared ReadOnly Property LoginName() As String
            Get
                Return CType(Obtaza.Security.Application.SecurityToken.Identity, UserIdentity).LoginDetails.LoginName
            End Get
        End Property

        ''' <summary>
        ''' Takes the login id from the token's UserIdentity and passes it to the integer overload,
        ''' which opens and closes the connection again on its own.
        ''' </summary>
        Public Function LogOutUser(ByVal loginInfo As SecurityToken) As Boolean
            Try
                Application.DataServer.Open()
                Return LogOutUser(CType(loginInfo.Identity, UserIdentity).LoginId)
            Catch ex As System.Exception
                Throw ex
            Finally
                Application.DataServer.Close()
            End Try
        End Function

        Public Function LogOutUser(ByVal userId As Integer) As Boolean
            Try
                Application.DataServer.Open()
                Dim rowsAffected As Integer
                ' The id is formatted straight into the exec text, e.g. userId 7 gives "exec
                ' syslogin_LogOutUser 7".
                rowsAffected = Application.DataServer.ExecuteNonQuery(String.Format("exec syslogin_LogOutUser {0}", userId))
                ' No affected rows means no login was updated; that is raised as an exception, so
                ' this method never returns False.
                If rowsAffected = 0 Then Throw New System.Exception("call to syslogin_LogOutUser returned 0")
                Return True
            Catch ex As System.Exception
                Throw ex
            Finally
                Application.DataServer.Close()
            End Try
        End Function

        Public Sub LogOutAllUsers()
            Try
                Application.DataServer.Open()
                ' Clears the LoggedIn flag on every login row in one statement, whichever
                ' workstation holds it.
                Application.DataServer.ExecuteNonQuery("Update SysLogin SET LoggedIn=0")
            Catch ex As System.Exception
                Throw ex
            Finally
                Application.DataServer.Close()
            End Try
        End Sub

        Public Function GetLoggedInUsers() As SysLogins

            Try

                Dim loggedInLogins As New SysLogins
                Dim userInfo As New SysLogin
                ' Searches on the LoggedIn field with value 1; this method does not open the
                ' connection itself.
                loggedInLogins.Search(New SysLogin().Fields.Item("LoggedIn"), 1)
                Return loggedInLogins

            Catch ex As System.Exception
                Throw ex
            End Try

        End Function

        ''' <summary>
        ''' Checks in order that the login exists, is not active on another computer, has a current
        ''' password and has at least one role, then marks it logged in and returns a token.
        ''' </summary>
        Public Function LoginUser(ByVal userId As Integer) As System.Security.Principal.IPrincipal
            Try
                Application.DataServer.Open()
                Dim logins As New SysLogins
                logins.Load(userId)

                If logins.Count = 0 Then Throw New AvInvalidLoginException(userId)
                Dim login As SysLogin
                login = logins(0)

                ' A login flagged on another computer is refused; built-in logins and this same
                ' machine, compared trimmed and case-insensitively (" PC1" equals "pc1"), pass.
                If login.LoggedIn AndAlso login.BuiltIn = False AndAlso login.WorkStationName.Trim.ToLower <> My.Computer.Name.Trim.ToLower Then
                    Throw New AvMultipleLoginException(login.LoginName, login.WorkStationName)
                End If

                ' The dialog has to finish before roles are checked; Cancel aborts the whole
                ' sign-in.
                If login.ChangePasswordOnNextLogon Then
                    Dim f As New ChangePasswordForm
                    f.InitializeForm(userId)
                    If f.ShowDialog() = DialogResult.Cancel Then Throw New AvPasswordChangeCancelException
                End If

                Dim userRoles As New UserRoles
                userRoles.Load(userId)

                ' A user with no roles cannot sign in, even with valid credentials.
                If userRoles.Count = 0 Then Throw New AvUserNotAssociatedWithAnyRoleException(login.LoginName)

                'all check complete update loggedin status and workstationName
                Dim cmd As New SqlClient.SqlCommand
                cmd.Connection = Application.DataServer.ActiveConnection
                cmd.CommandText = "syslogin_LoginUser"
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Parameters.Add("WorkStationId", SqlDbType.VarChar, 50)
                cmd.Parameters.Add("UserId", SqlDbType.Int)
                ' Records this computer's name, so a later sign-in from another machine meets the
                ' multiple-login check above.
                cmd.Parameters("WorkStationId").Value = My.Computer.Name
                cmd.Parameters("UserId").Value = userId
                Dim rowsAffected As Integer
                rowsAffected = cmd.ExecuteNonQuery()
                ' Zero affected rows means the login row was not marked, so no token is issued.
                If rowsAffected = 0 Then
                    Throw New Exception("call to syslogin_LoginUser returned 0")
                End If

                ' Reloads the row so the identity reflects the logged-in flag and workstation just
                ' written.
                logins.Load(userId)
                login = logins(0)

                Dim ui As New UserIdentity(login, True)
                ' The roles array holds a single empty string; the userRoles loaded above do not
                ' feed into it.
                Return New SecurityToken(ui, New String() {""})

            Catch ex As System.Exception
                Throw ex
            Finally
                Application.DataServer.Close()
            End Try
        End Function


        ''' <summary>
        ''' The SysUserID returned by ValidateLogin becomes the id that LoginUser loads the login
        ''' by, so bad credentials throw before any sign-in step runs.
        ''' </summary>
        Public Function LoginUser(ByVal username As String, ByVal password As String) As System.Security.Principal.IPrincipal
            Return LoginUser(ValidateLogin(username, password))
        End Function

        ''' <summary>
        ''' Returns the SysUserID of a matching, enabled login; every failure is raised as an
        ''' exception rather than signalled by a return value.
        ''' </summary>
        Public Function ValidateLogin(ByVal loginName As String, ByVal password As String) As Integer
            Try
                Application.DataServer.Open()
                Dim logins As New SysLogins
                logins.Load(loginName)

                If logins.Count = 0 Then
                    Throw New AvInvalidLoginNameException(loginName)
                Else
                    Dim login As SysLogin = logins(0)

                    If login.Disabled Then
                        Throw New AvLoginDisabledException(loginName, login.Notes)
                    Else

                        Dim dps As New DataProtectionService
                        Dim encryptedPwd As String
                        encryptedPwd = dps.Encrypt(password)

                        ' Stored passwords are normally encrypted, so the input is encrypted and
                        ' compared with the stored value.
                        If login.Password = encryptedPwd Then
                            Return login.SysUserID
                        ElseIf login.Password = password AndAlso dps.Encrypt(dps.Decrypt(password)) <> password Then
                            'a previously non secured password has been passed (not the stored
                            'encoded form of another password)
                            'save the encrypted version to the database
                            login.Password = encryptedPwd
                            ' Writes the encrypted form back, so later logins with this password
                            ' match the first branch.
                            login.Update()
                            Return login.SysUserID
                        Else
                            Throw New AvInvalidPasswordException(loginName)
                        End If
                    End If

                End If


            Catch ex As System.Exception

                Throw ex
            Finally
                Application.DataServer.Close()
            End Try
        End Function

        ''' <summary>
        ''' Opens the connection and returns the first SysInfos row; an empty table makes the index
        ''' throw.
        ''' </summary>
        Public ReadOnly Property SystemInfo() As SysInfo
            Get
                Application.DataServer.Open()
                Dim systemInfos As New SysInfos
                systemInfos.Load()
                Return systemInfos(0)
            End Get
        End Property


    End Class

End Namespace
