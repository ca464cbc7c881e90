' Exception naming a library and a procedure that have no implementation. The message is rebuilt
' from a resource format string each time it is read.
Namespace CodeBase
    Public Class AvCodeNotImplementedException : Inherits AvException

#Region "Protected Class Members"
        Private _libraryName As String = String.Empty
        Private _procName As String = String.Empty
        Private _stackTrace As String = String.Empty
#End Region

#Region "Constructors"
        Public Sub New(ByVal library As String, ByVal procName As String)
            _libraryName = library
            _procName = procName
        End Sub
#End Region

#Region "Class Properties"
        Public Overrides ReadOnly Property Message() As String
            Get
                ' The resource format is filled with the library name, the procedure name and the
                ' stack trace current when Message is read, which is not necessarily where the
                ' exception was thrown.
                Dim msg As String = My.Resources.CodeNotImplementedMessage
                msg = String.Format(msg, _libraryName, _procName, My.Application.Info.StackTrace.ToString())
                Return msg
            End Get
        End Property
#End Region

    End Class
End Namespace
