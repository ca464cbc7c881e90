Imports Obtaza.Data.Core

Namespace Diagnostics
Public Class Application

    ''' <summary>
    ''' The property getter below guards reads, but this field is public and shared, so code can
    ''' read or assign it directly without that check.
    ''' </summary>
    Public Shared _dataServer As ServerConnection

    Public Shared Property DataServer() As ServerConnection

        Get

            ' Throws instead of returning Nothing, so the connection must be assigned before any
            ' caller reads it, for example the SysEventEntries constructor.
            If _dataServer Is Nothing Then
                Throw New Obtaza.CodeBase.AvAppDataServerNotInitializedException
            Else
                Return _dataServer
            End If

        End Get
        Set(ByVal value As ServerConnection)
            _dataServer = value
        End Set
    End Property

End Class
End Namespace
