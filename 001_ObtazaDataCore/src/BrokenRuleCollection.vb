''' <summary>
''' A list of broken rules whose ToString puts each rule's exception message on its own line.
''' </summary>
Public Class BrokenRuleCollection
    Inherits Generic.List(Of BrokenRule)

    Overrides Function ToString() As String
        Dim strBuffer As New Text.StringBuilder
        For Each item As BrokenRule In Me
            strBuffer.AppendLine(item.RuleException.Message)
        Next
        Return strBuffer.ToString()
    End Function

End Class
