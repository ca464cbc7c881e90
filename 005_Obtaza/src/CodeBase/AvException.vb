' Common base type for the application's exceptions; it adds no members.
Namespace CodeBase
    Public Class AvException : Inherits Exception
    End Class
End Namespace
