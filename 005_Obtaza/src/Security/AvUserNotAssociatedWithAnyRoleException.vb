Namespace Security
    Public Class AvUserNotAssociatedWithAnyRoleException
        Inherits AvSecurityException

        Public Sub New(ByVal loginName As String)
            ' The text comes from the UserRolesNotInitializedMessage resource, with the login name
            ' filling placeholder {0}.
            _message = String.Format(My.Resources.UserRolesNotInitializedMessage, loginName)
        End Sub


    End Class
End Namespace
