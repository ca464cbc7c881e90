Imports Obtaza.CodeBase

    ''' <summary>
    ''' Collection of new DataValueItem;
    ''' </summary>
    Public Class DataValueItemsCollection
        Inherits CodeBase.CollectionBase(Of DataValueItem)

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Each item is keyed by its ItemKey; any other object fails the cast with an
        ''' InvalidCastException.
        ''' </summary>
        Protected Overrides Function GetItemKey(ByVal e As Object) As String
            Dim oItem As DataValueItem = CType(e, DataValueItem)
            Return oItem.ItemKey
        End Function
    End Class

    ''' <summary>
    ''' This  class represents a new value item with an added boolean property.
    ''' </summary>
    Public Class DataValueItem
        Inherits CodeBase.CollectionItemBase

        ''' <summary>
        ''' This is False unless the three-argument constructor sets it.
        ''' </summary>
        Private _valueIsSelected As Boolean


        ''' <summary>
        ''' The key is converted to a String, so an Integer key of 5 is stored as "5".
        ''' </summary>
        Public Sub New(ByVal text As String, ByVal key As Object)
            MyBase.New(text, CType(key, String))
        End Sub

        Public Sub New(ByVal text As String, ByVal key As Object, ByVal selected As Boolean)
            MyBase.New(text, CType(key, String))
            _valueIsSelected = selected
        End Sub

        Public Property IsSelected() As Boolean
            Get
                Return _valueIsSelected
            End Get
            Set(ByVal Value As Boolean)
                _valueIsSelected = Value
            End Set
        End Property

        ''' <summary>
        ''' The copy keeps the text and the key but not the selection: it uses the two-argument
        ''' constructor, so IsSelected starts False.
        ''' </summary>
        Public Overrides Function Copy() As CodeBase.CollectionItemBase
            Return New DataValueItem(ItemText, ItemKey)
        End Function
    End Class
