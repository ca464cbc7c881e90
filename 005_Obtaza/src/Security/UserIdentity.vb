' Identity built from a login record. It carries the authentication flag, the login, a display
' user name and roles loaded on demand. For logins that are not built-in, the constructor loads
' the linked SysUser and replaces the login name with that user's Username. Built-in logins keep
' the login name.
Imports System.Security.Principal

Imports Obtaza.Security.Views
Namespace Security
Public Class UserIdentity
    Inherits GenericIdentity

    Private _isAuthenticated As Boolean = False
    Private _loginDetails As SysLogin
    ''' <summary>
    ''' Stays Nothing until Roles is first read; later reads return the same collection without
    ''' reloading.
    ''' </summary>
    Private _roles As UserRoles = Nothing
    Private _userName As String

    Public Sub New(ByVal loginInfo As SysLogin, ByVal authenticated As Boolean)
        ' Initialise userDetails, set authentication status

        MyBase.New(loginInfo.LoginName)
        _isAuthenticated = authenticated
        _loginDetails = loginInfo
        _userName = loginInfo.LoginName

        ' If this is a USER, then retrieve the user details from the syssuser table
        ' and set the UserName accordingly

        If loginInfo.BuiltIn = False Then
            Dim users As New SysUsers

            users.Load(_loginDetails.SysUserID)
            Dim user As SysUser = users.Item(0)
            _userName = user.Username
        End If
    End Sub

    Public Overrides ReadOnly Property IsAuthenticated() As Boolean
        Get
            Return _isAuthenticated
        End Get
    End Property

    Public ReadOnly Property UserName() As String
        Get
            Return _userName
        End Get
    End Property

    ''' <summary>
    ''' Returns the login's SysUserID, the same key used to load the user record and the roles.
    ''' </summary>
    Public ReadOnly Property LoginId() As Integer
        Get
            Return _loginDetails.SysUserID
        End Get
    End Property

    Public ReadOnly Property LoginDetails() As SysLogin
        Get
            Return _loginDetails
        End Get
    End Property

    Public ReadOnly Property Roles() As UserRoles
        Get
            If _roles Is Nothing Then
                Dim loadedRoles As New UserRoles

                loadedRoles.Load(_loginDetails.SysUserID)
                _roles = loadedRoles
            End If

            Return _roles
        End Get
    End Property


End Class
End Namespace
