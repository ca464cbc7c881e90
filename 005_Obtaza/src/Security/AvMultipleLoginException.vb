Namespace Security
    Public Class AvMultipleLoginException
        Inherits AvSecurityException

        ''' <summary>
        ''' Computer still holding the login, kept apart from the message so callers can read it
        ''' directly.
        ''' </summary>
        Private _workstation As String

        Public ReadOnly Property WorkStationName() As String
            Get
                Return _workstation
            End Get
        End Property

        Public Sub New(ByVal loginName As String, ByVal workstation As String)
            _workstation = workstation
            ' The workstation fills both {1} placeholders, e.g. "admin is already logged on
            ' computer 'PC7'. Please logout from 'PC7' and try again."
            _message = String.Format("{0} is already logged on computer '{1}'. Please logout from '{1}' and try again.", loginName, workstation)
        End Sub

    End Class
End Namespace
