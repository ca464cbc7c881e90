' Exception raised when no active company is set for the application; its message is fixed text
' and the constructor takes no arguments.
Namespace CodeBase
    Public Class AvActiveCompanyNotInitializedException : Inherits AvException
        Public Sub New()
            MyBase.New()
        End Sub

        Public Overrides ReadOnly Property Message() As String
            Get
                Return "Active company is not initialized for the application"
            End Get
        End Property
    End Class
End Namespace
