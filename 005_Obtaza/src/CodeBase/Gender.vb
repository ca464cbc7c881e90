Namespace CodeBase
    ''' <summary>
    ''' Single-character codes. Compare against these fields rather than literal strings.
    ''' </summary>
    Public Class Gender
        Public Shared Male As String = "M"
        Public Shared Female As String = "F"
    End Class
End Namespace
