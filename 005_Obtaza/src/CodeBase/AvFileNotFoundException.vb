' Exception reporting a file that could not be located. The file name given to the constructor is
' inserted into the message text.
Namespace CodeBase
    Public Class AvFileNotFoundException : Inherits AvException
        Private _fileName As String

        Public Sub New(ByVal fileName As String)
            Me._fileName = fileName
        End Sub

        Public Overrides ReadOnly Property Message() As String
            Get
                Return String.Format("System was unable to locate the file {0}", _fileName)
            End Get
        End Property
    End Class
End Namespace
