Namespace Security
   
    ''' <summary>
    ''' Base for the security exceptions: subclasses fill _message in their constructors and Message
    ''' returns it unchanged.
    ''' </summary>
    Public Class AvSecurityException
        Inherits CodeBase.AvException

        Protected _message As String

        Public ReadOnly Property ConnectionInfo() As String
            Get
                ' Any failure here, including a DataServer that was never set, gives Nothing
                ' instead of an exception from this getter.
                Try
                    Return Obtaza.Security.Application.DataServer.ActiveConnection.ConnectionString
                Catch ex As Exception
                    'do nothing
                End Try
                Return Nothing
            End Get
        End Property
        
        Public Overrides ReadOnly Property Message() As String
            Get
                Return _message
            End Get
        End Property

    End Class

End Namespace
