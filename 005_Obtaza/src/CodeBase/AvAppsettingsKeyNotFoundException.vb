Namespace CodeBase
    Public Class AvAppsettingsKeyNotFoundException
        Inherits AvException

        Private _key As String

        Public Sub New(ByVal key As String)
            _key = key
        End Sub
        ''' <summary>
        ''' Overridden rather than passed to the base constructor, so the missing key appears at the
        ''' end of the text.
        ''' </summary>
        Public Overrides ReadOnly Property Message() As String
            Get
                Return String.Format("System was unable to locate the key in AppSettings file in config file {0}", _key)
            End Get
        End Property
    End Class
End Namespace
