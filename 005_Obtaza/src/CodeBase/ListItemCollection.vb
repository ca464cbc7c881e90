' Keyed ListItem list. Each item's ItemKey is its lookup key, so two items with the same key
' cannot be added.
Imports Obtaza.CodeBase


Namespace CodeBase
    Public Class ListItemCollection : Inherits CodeBase.CollectionBase(Of ListItem)
        Protected Overrides Function GetItemKey(ByVal e As Object) As String
            Dim item As ListItem = e
            Return item.ItemKey
        End Function
    End Class
End Namespace
