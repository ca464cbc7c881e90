Imports Obtaza.Data.Core
Imports Obtaza.CodeBase

Namespace Security
    ''' <summary>
    ''' Process-wide holder for the data server connection and the signed-in user's token; both are
    ''' shared, so every caller reads the same values.
    ''' </summary>
    Public Class Application
        Public Shared _dataServer As Obtaza.Data.Core.ServerConnection

        Public Shared Property DataServer() As Data.Core.ServerConnection
            Get
                ' Reading before a connection is assigned throws instead of returning Nothing, so
                ' startup must set it before any data access.
                If _dataServer Is Nothing Then
                    Throw New AvAppDataServerNotInitializedException
                End If
                Return _dataServer
            End Get
            Set(ByVal value As Data.Core.ServerConnection)
                _dataServer = value
            End Set
        End Property

        Public Shared _securityToken As SecurityToken
        Public Shared Property SecurityToken() As SecurityToken
            Get
                ' Likewise the token is only available after a successful login has stored one
                ' here.
                If _securityToken Is Nothing Then Throw New AvSecurityTokenNotInitializedException
                Return _securityToken
            End Get
            Set(ByVal value As Obtaza.Security.SecurityToken)
                _securityToken = value
            End Set
        End Property


    End Class
End Namespace
