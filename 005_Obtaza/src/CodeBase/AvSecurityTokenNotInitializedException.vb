' Exception raised when the application has no security token assigned. The fixed message tells
' the caller to assign one through the Application.SecurityToken property.
Namespace CodeBase
    Public Class AvSecurityTokenNotInitializedException : Inherits AvException
        Public Sub New()
            MyBase.New()
        End Sub

        Public Overrides ReadOnly Property Message() As String
            Get
                Return "Security Token not initialized for the Application. User Application.SecurityToken property to assign user security token for the library."
            End Get
        End Property
    End Class
End Namespace
