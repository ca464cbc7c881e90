Namespace Security
    ''' <summary>
    ''' Principal that LoginUser builds around a UserIdentity; Identity casts the base identity to
    ''' UserIdentity, so reading it fails when the token was built with another identity type.
    ''' </summary>
    Public Class SecurityToken
        Inherits System.Security.Principal.GenericPrincipal

        Public Overrides ReadOnly Property Identity() As System.Security.Principal.IIdentity
            Get
                Return CType(MyBase.Identity, UserIdentity)
            End Get
        End Property

        Public Sub New(ByVal identity As System.Security.Principal.IIdentity, ByVal roles() As String)
            MyBase.New(identity, roles)
        End Sub
    End Class
End Namespace
