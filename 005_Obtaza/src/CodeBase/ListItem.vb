' Concrete text/value list entry. The value is stored as the item key, and Copy returns a new
' ListItem with the same two strings.
Namespace CodeBase
    Public Class ListItem : Inherits CollectionItemBase
        Public Sub New(ByVal text As String, ByVal value As String)
            MyBase.New(text, value)
        End Sub

        Public Overrides Function Copy() As CollectionItemBase
            Return New ListItem(Me.ItemText, Me.ItemKey)

        End Function
    End Class
End Namespace
