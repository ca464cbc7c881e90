' Holds the state of one field used in a query: its display name, one or two operand values, the
' chosen operator and filter condition, sort flag and type, a mandatory flag, and an optional list
' of value items with the SQL text for loading them. Every property is plain storage with no
' checks. The one piece of behaviour is Copy, which clones the field and then gives the clone its
' own values, value items and broken rules. Both constructors pass False as the third argument to
' the DataField constructor.
Imports Obtaza.CodeBase

Public Class QueryField
    Inherits DataField
    ''' <summary>
    ''' Starts as an empty collection, so ValueItems is never Nothing unless the setter is given
    ''' Nothing; Copy enumerates it and needs it to be set.
    ''' </summary>
    Private _valueItems As New DataValueItemsCollection
    ''' <summary>
    ''' Kept apart from _valueItems: it is set only by the second constructor or the setter, and
    ''' does not follow whether the collection has entries.
    ''' </summary>
    Private _hasValueItems As Boolean = False
    Private _fieldIsMandatory As Boolean = False
    Private _displayName As String
    ''' <summary>
    ''' Both operand values start as new FieldValue objects; Copy reads their members, so neither
    ''' may be Nothing when Copy runs.
    ''' </summary>
    Private _firstValue As New FieldValue
    Private _secondValue As New FieldValue
    Private _selectedOperator As String
    Private _fieldIsSorted As Boolean
    Private _sortType As String
    Private _filterCondition As String
    Private _valueItemSql As String 'sql used to get value items 

    ''' <summary>
    ''' Leaves _valueItemSql as Nothing and _hasValueItems as False.
    ''' </summary>
    Sub New(ByVal fieldName As String, ByVal displayName As String, ByVal dataType As Type)
        MyBase.New(fieldName, dataType, False)
        _displayName = displayName
    End Sub

    ''' <summary>
    ''' Takes the flag and the SQL text as given, with no check that one implies the other.
    ''' </summary>
    Sub New(ByVal fieldName As String, ByVal displayName As String, ByVal dataType As Type, ByVal hasValueItem As Boolean, ByVal valueItemSql As String)
        MyBase.New(fieldName, dataType, False)
        _displayName = displayName
        _valueItemSql = valueItemSql
        _hasValueItems = hasValueItem
    End Sub

    Public Property IsSorted() As Boolean
        Get
            Return _fieldIsSorted
        End Get
        Set(ByVal value As Boolean)
            _fieldIsSorted = value
        End Set
    End Property

    Public Property SortType() As String
        Get
            Return _sortType
        End Get
        Set(ByVal value As String)
            _sortType = value
        End Set
    End Property

    Public Property ValueItemSql() As String
        Get
            Return _valueItemSql
        End Get
        Set(ByVal value As String)
            _valueItemSql = value
        End Set
    End Property

    Public Property FirstValue() As FieldValue
        Get
            Return Me._firstValue
        End Get
        Set(ByVal value As FieldValue)
            Me._firstValue = value
        End Set
    End Property


    Public Property SecondValue() As FieldValue
        Get
            Return Me._secondValue
        End Get
        Set(ByVal value As FieldValue)
            Me._secondValue = value
        End Set
    End Property


    Public Property FilterCondition() As String
        Get
            Return _filterCondition
        End Get
        Set(ByVal value As String)
            _filterCondition = value
        End Set
    End Property
    Public Property SelectedOperator() As String
        Get
            Return _selectedOperator
        End Get
        Set(ByVal value As String)
            _selectedOperator = value
        End Set
    End Property

    Public Property DisplayName() As String
        Get
            Return _displayName
        End Get
        Set(ByVal value As String)
            _displayName = value
        End Set
    End Property


    Public Property IsMandatory() As Boolean
        Get
            Return _fieldIsMandatory
        End Get
        Set(ByVal value As Boolean)
            _fieldIsMandatory = value
        End Set
    End Property


    Public Property HasValueItems() As Boolean
        Get
            Return _hasValueItems
        End Get
        Set(ByVal value As Boolean)
            _hasValueItems = value
        End Set
    End Property

    Public Property ValueItems() As DataValueItemsCollection
        Get
            Return _valueItems
        End Get
        Set(ByVal value As DataValueItemsCollection)
            _valueItems = value
        End Set
    End Property


    ''' <summary>
    ''' The copy gets its own values, value items and broken rules, so editing them through either
    ''' field leaves the other as it was.
    ''' </summary>
    Public Overrides Function Copy() As CollectionItemBase
        ' MemberwiseClone copies every field reference, so without the reassignments below the
        ' clone would share the value objects, item collection and rule list with this field.
        Dim newQueryField As QueryField = Me.MemberwiseClone
        ' Only ValueRaw, FormattedValue and ValueAsText are carried over; any other FieldValue
        ' state takes what New FieldValue gives it.
        newQueryField._firstValue = New FieldValue With {.ValueRaw = _firstValue.ValueRaw, .FormattedValue = _firstValue.FormattedValue, .ValueAsText = _firstValue.ValueAsText}
        newQueryField._secondValue = New FieldValue With {.ValueRaw = _secondValue.ValueRaw, .FormattedValue = _secondValue.FormattedValue, .ValueAsText = _secondValue.ValueAsText}
        newQueryField._valueItems = New DataValueItemsCollection
        ' Each item is rebuilt from its text, key and selection, so selecting an item in one field
        ' does not select it in the other.
        For Each item As DataValueItem In _valueItems
            newQueryField._valueItems.Add(New DataValueItem(item.ItemText, item.ItemKey, item.IsSelected))
        Next
        ' The list is new, so adding or removing rules on one field leaves the other's list alone;
        ' AddRange fills it with the existing rule objects.
        newQueryField._brokenRules = New BrokenRuleCollection
        newQueryField._brokenRules.AddRange(_brokenRules)
        Return newQueryField
    End Function

End Class
