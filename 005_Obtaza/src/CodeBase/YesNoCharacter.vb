Namespace CodeBase
    ''' <summary>
    ''' One-character text flags for places that hold yes or no as a string instead of a Boolean.
    ''' </summary>
    Public Class YesNoCharacter
        Public Shared Yes As String = "Y"
        Public Shared No As String = "N"
    End Class
End Namespace
