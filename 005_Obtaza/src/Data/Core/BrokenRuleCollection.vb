Option Explicit On
Option Strict On

Namespace Data.Core

    Public Class BrokenRuleCollection
        Inherits List(Of BrokenRule)

        ''' <summary>
        ''' Puts each rule's exception message on its own line, ending with a line break. Every rule
        ''' here must carry a RuleException, since its Message is read directly. An empty collection
        ''' gives an empty string.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim buffer As New System.Text.StringBuilder
            For Each brokenRule As BrokenRule In Me
                buffer.AppendLine(brokenRule.RuleException.Message)
            Next
            Return buffer.ToString
        End Function

    End Class

End Namespace
