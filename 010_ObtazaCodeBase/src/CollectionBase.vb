''' <summary>
''' Keyed binding lists: CollectionBase keeps a Hashtable from each item's key to the item alongside
''' the BindingList contents, so items can be fetched by key or by index. Subclasses supply the key
''' through GetItemKey, and ListItemCollection uses ListItem.ItemKey. Adding, removing and clearing
''' each update both stores, and the Hashtable refuses duplicate keys.
''' </summary>
Public MustInherit Class CollectionItemBase

    Public Property ItemText As String
        Get
            Return _itemText
        End Get
        Set(ByVal value As String)
            _itemText = value
        End Set
    End Property

    Public Property ItemKey As String
        Get
            Return _itemKey
        End Get
        Set(ByVal value As String)
            _itemKey = value
        End Set
    End Property

    Public MustOverride Function Copy() As CollectionItemBase

    Private _itemText As String
    Private _itemKey As String
    Public Sub New(ByVal text As String, ByVal key As String)
        Me._itemText = text
        Me._itemKey = key
    End Sub

    Public Sub New()
    End Sub

End Class

Public MustInherit Class CollectionBase(Of T)
    Inherits System.ComponentModel.BindingList(Of T)
    Protected Sub New()
        Me._allKeys = New Hashtable
    End Sub
    Private _allKeys As Hashtable

    ''' <summary>
    ''' Runs when a new row is created through the binding list. After the AddingNew handlers run,
    ''' an object they put in NewObject is indexed by its key; if there is none, nothing is indexed.
    ''' </summary>
    Protected Overloads Overrides Sub OnAddingNew(ByVal e As System.ComponentModel.AddingNewEventArgs)
        MyBase.OnAddingNew(e)
        If e.NewObject Is Nothing Then Return
        Try
            ' Hashtable.Add throws on a duplicate key.
            _allKeys.Add(GetItemKey(e.NewObject), e.NewObject)
        Catch exp As Exception
            Throw exp
        End Try
    End Sub

    Protected MustOverride Function GetItemKey(ByVal e As Object) As String

    Protected Overrides Sub ClearItems()
        MyBase.ClearItems()
        Me._allKeys = New Hashtable
    End Sub

    ''' <summary>
    ''' The key is indexed before the item enters the list, so a duplicate or null key throws and
    ''' leaves the list unchanged.
    ''' </summary>
    Public Overloads Sub Add(ByVal item As T)
        Dim key As String = GetItemKey(item)
        Try
            _allKeys.Add(key, item)
        Catch exp As Exception
            Throw exp
        End Try
        MyBase.Add(item)
    End Sub

    ''' <summary>
    ''' For a missing key the Hashtable returns Nothing, so this yields Nothing instead of throwing.
    ''' </summary>
    Public Overloads Function Item(ByVal key As String) As T
        Item = CType(_allKeys.Item(key), T)
    End Function

    Public Overloads Function Item(ByVal index As Integer) As T
        Return Items.Item(index)
    End Function

    ''' <summary>
    ''' MyBase.Remove calls back into the RemoveItem(index) override, which removes the key again.
    ''' Hashtable.Remove ignores a key that is already gone, so that second removal does nothing.
    ''' </summary>
    Public Overloads Sub RemoveItem(ByVal item As T)
        _allKeys.Remove(GetItemKey(item))
        MyBase.Remove(item)
    End Sub

    Protected Overloads Overrides Sub RemoveItem(ByVal index As Integer)
        Dim item As T = Items.Item(index)
        _allKeys.Remove(GetItemKey(item))
        MyBase.RemoveItem(index)
    End Sub

End Class

Public Class ListItemCollection
    Inherits CollectionBase(Of ListItem)

    Protected Overrides Function GetItemKey(ByVal e As Object) As String
        Dim newItem As ListItem = CType(e, ListItem)
        Return newItem.ItemKey
    End Function

End Class

Public Class ListItem
    Inherits CollectionItemBase

    Public Overloads Overrides Function Copy() As CollectionItemBase
        Return New ListItem(ItemText, ItemKey)
    End Function

    Public Sub New(ByVal text As String, ByVal value As String)
        MyBase.New(text, value)
    End Sub
End Class
