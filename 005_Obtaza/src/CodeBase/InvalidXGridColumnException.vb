' Exception naming a grid column that was not found. The column name fills a resource format
' string each time Message is read.
Namespace CodeBase
    Public Class InvalidXGridColumnException : Inherits AvException

#Region "Protected Class Members"
        Private _columnName As String
#End Region

#Region "Constructors"
        Public Sub New(ByVal columnName As String)
            Me._columnName = columnName
        End Sub
#End Region

        Public Overrides ReadOnly Property Message() As String
            Get
                Return String.Format(My.Resources.XGridColumnNotFoundMessage, _columnName)
            End Get
        End Property

    End Class
End Namespace
