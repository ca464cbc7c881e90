' Holds one shared ServerConnection for the forms layer. Reading it before any assignment throws
' AvAppDataServerNotInitializedException, so the connection must be set first.
Imports Obtaza.CodeBase
Imports Obtaza.Data.Core
Namespace Windows.Forms
    Public Class Application
''' <summary>
''' Friend access lets code in the same assembly read this field directly, skipping the null check
''' in the getter.
''' </summary>
Friend Shared _dataServer As ServerConnection

#Region "Class Events"

#End Region

#Region "Class Properties"

        Public Shared Property DataServer() As ServerConnection
            Get
                If _dataServer Is Nothing Then
                    'throw exception
                    Throw New AvAppDataServerNotInitializedException()
                End If
                Return _dataServer
            End Get
            Set(ByVal Value As ServerConnection)
                _dataServer = Value
            End Set
        End Property

#End Region

#Region "Class Methods"

#End Region

    End Class

End Namespace
