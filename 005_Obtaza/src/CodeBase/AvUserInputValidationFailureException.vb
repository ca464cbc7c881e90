' Exception signalling that user input failed validation. Its message is read from a resource
' string, so the text can change without changing this code.
Namespace CodeBase
    Public Class AvUserInputValidationFailureException : Inherits AvException

#Region "Constructors"
        Public Sub New()
            MyBase.New()
        End Sub
#End Region

#Region "Class Properties"
        Public Overrides ReadOnly Property Message() As String
            Get
                Return My.Resources.DataValidationFailure
            End Get
        End Property
#End Region

    End Class
End Namespace
