Namespace Exceptions
    Public Class InvalidLoginException
        Inherits Exception
        Public Sub New(ByVal companyName As String, ByVal logonName As String)
            MyBase.New(String.Format("Login of user '{0}' to company '{1}' failed.", logonName, companyName))
        End Sub
    End Class

    Public Class FeatureNotSupportedException
        Inherits Exception
        Public Sub New(ByVal feature As String)
            MyBase.New(feature)
        End Sub
    End Class

    Public Class AccountAlreadyExistException
        Inherits Exception
        Public Sub New(ByVal accountRef As String)
            MyBase.New(String.Format("Account '{0}' already exists.", accountRef))
        End Sub
    End Class
End Namespace

Namespace Warnings
    Public Class Warning
        Public ReadOnly Property Message As String
        Public Sub New(ByVal message As String)
            Me.Message = message
        End Sub
    End Class

    Public Class DuplicateAccountWarning
        Inherits Warning
        Public Sub New(ByVal accountRef As String)
            MyBase.New(String.Format("Account '{0}' already exists and was left unchanged.", accountRef))
        End Sub
    End Class
End Namespace
