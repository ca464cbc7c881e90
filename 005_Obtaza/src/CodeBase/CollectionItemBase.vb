' Abstract base for list entries that hold display text and a key, both settable.
' ListItemCollection indexes its items by that key. Subclasses must implement Copy to return a new
' instance with the same values.
Namespace CodeBase
    Public MustInherit Class CollectionItemBase

#Region "Protected Members"
        Private _itemText As String
        Private _itemKey As String
#End Region

#Region "Class Properties"
        Public Property ItemText() As String
            Get
                Return _itemText
            End Get
            Set(ByVal value As String)
                _itemText = value
            End Set
        End Property

        Public Property ItemKey() As String
            Get
                Return _itemKey
            End Get
            Set(ByVal value As String)
                _itemKey = value
            End Set
        End Property

#End Region

#Region "Constructor"
        Public Sub New(ByVal text As String, ByVal key As String)
            Me._itemText = text
            Me._itemKey = key
        End Sub

        ''' <summary>
        ''' The parameterless constructor leaves both text and key as Nothing.
        ''' </summary>
        Public Sub New()
        End Sub
#End Region

        Public MustOverride Function Copy() As CollectionItemBase

    End Class
End Namespace
