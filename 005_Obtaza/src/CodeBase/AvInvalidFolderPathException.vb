' Exception reporting a folder path that could not be located. The path from the constructor is
' placed directly after the fixed message text.
Namespace CodeBase
    Public Class AvInvalidFolderPathException : Inherits AvException
        Private _path As String

        Public Sub New(ByVal path As String)
            Me._path = path
        End Sub

        Public Overrides ReadOnly Property Message() As String
            Get
                Return String.Format("Path specified could not be located on the computer{0}", _path)
            End Get
        End Property
    End Class
End Namespace
