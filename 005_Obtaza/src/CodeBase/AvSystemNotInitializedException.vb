' Exception raised when required system information could not be loaded from the database, which
' leaves the application uninitialized.
Namespace CodeBase
    Public Class AvSystemNotInitializedException : Inherits AvException
        Public Sub New()
            MyBase.New()
        End Sub

        Public Overrides ReadOnly Property Message() As String
            Get
                Return String.Format("Application was unable to load required system information from the database. Application is not yet initialized.", vbNewLine)
            End Get
        End Property
    End Class
End Namespace
