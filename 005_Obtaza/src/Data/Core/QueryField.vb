Option Explicit On
Option Strict On
Namespace Data.Core
    ''' <summary>
    ''' Holds three forms of one value: raw, formatted and text. ToString returns only the text
    ''' form, so it gives Nothing until ValueAsText has been set.
    ''' </summary>
    Public Class FieldValue
        Private _valueRaw As Object
        Private _formattedValue As Object
        Private _valueAsText As String

        Public Property ValueRaw() As Object
            Get
                Return Me._valueRaw
            End Get
            Set(ByVal value As Object)
                Me._valueRaw = value
            End Set
        End Property

        Public Property FormattedValue() As Object
            Get
                Return Me._formattedValue
            End Get
            Set(ByVal value As Object)
                Me._formattedValue = value
            End Set
        End Property

        Public Property ValueAsText() As String
            Get
                Return Me._valueAsText
            End Get
            Set(ByVal value As String)
                Me._valueAsText = value
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return Me._valueAsText
        End Function

    End Class

    ''' <summary>
    ''' A DataField that also carries query input: a display name, two value slots, an operator,
    ''' sort settings, a filter condition and an optional list of selectable value items.
    ''' </summary>
    Public Class QueryField
        Inherits DataField

        ''' <summary>
        ''' Starts as an empty collection, so ValueItems is not Nothing unless the setter assigns
        ''' Nothing.
        ''' </summary>
        Private _valueItems As DataValueItemsCollection = New DataValueItemsCollection
        Private _hasValueItems As Boolean = False
        Private _fieldIsMandatory As Boolean = False
        Private _displayName As String
        ''' <summary>
        ''' Each field gets its own FieldValue instances at creation. Copy replaces them so that
        ''' copies do not share them.
        ''' </summary>
        Private _firstValue As New FieldValue
        Private _secondValue As New FieldValue
        Private _selectedOperator As String
        Private _fieldIsSorted As Boolean
        Private _sortType As String
        Private _filterCondition As String
        Private _valueItemSql As String

        ''' <summary>
        ''' With this constructor HasValueItems stays False and ValueItemSql stays Nothing.
        ''' </summary>
        Public Sub New(ByVal fieldName As String, ByVal displayName As String, ByVal dataType As Type)
            MyBase.New(fieldName, dataType, False)
            Me._displayName = displayName
        End Sub

        ''' <summary>
        ''' Stores the value-item flag and its SQL but does not fill ValueItems, which stays empty
        ''' until the caller loads it.
        ''' </summary>
        Public Sub New(ByVal fieldName As String, ByVal displayName As String, ByVal dataType As Type, ByVal hasValueItem As Boolean, ByVal valueItemSql As String)
            MyBase.New(fieldName, dataType, False)
            Me._displayName = displayName
            Me._valueItemSql = valueItemSql
            Me._hasValueItems = hasValueItem
        End Sub

        Public Property IsSorted() As Boolean
            Get
                Return Me._fieldIsSorted
            End Get
            Set(ByVal value As Boolean)
                Me._fieldIsSorted = value
            End Set
        End Property

        Public Property SortType() As String
            Get
                Return Me._sortType
            End Get
            Set(ByVal value As String)
                Me._sortType = value
            End Set
        End Property

        Public Property ValueItemSql() As String
            Get
                Return Me._valueItemSql
            End Get
            Set(ByVal value As String)
                Me._valueItemSql = value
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
                Return Me._filterCondition
            End Get
            Set(ByVal value As String)
                Me._filterCondition = value
            End Set
        End Property

        Public Property SelectedOperator() As String
            Get
                Return Me._selectedOperator
            End Get
            Set(ByVal value As String)
                Me._selectedOperator = value
            End Set
        End Property

        Public Property DisplayName() As String
            Get
                Return Me._displayName
            End Get
            Set(ByVal value As String)
                Me._displayName = value
            End Set
        End Property

        Public Property IsMandatory() As Boolean
            Get
                Return Me._fieldIsMandatory
            End Get
            Set(ByVal value As Boolean)
                Me._fieldIsMandatory = value
            End Set
        End Property

        Public Property HasValueItems() As Boolean
            Get
                Return Me._hasValueItems
            End Get
            Set(ByVal value As Boolean)
                Me._hasValueItems = value
            End Set
        End Property

        Public Property ValueItems() As DataValueItemsCollection
            Get
                Return Me._valueItems
            End Get
            Set(ByVal value As DataValueItemsCollection)
                Me._valueItems = value
            End Set
        End Property

        ''' <summary>
        ''' The copy gets its own values, value items and broken rules, so editing them through
        ''' either field leaves the other as it was.
        ''' </summary>
        Public Overrides Function Copy() As CodeBase.CollectionItemBase
            ' MemberwiseClone copies every field, including the base class fields, by reference.
            ' The next lines replace the reference members that must not be shared.
            Dim newQueryField As QueryField = CType(Me.MemberwiseClone, QueryField)
            ' The FieldValue wrapper is new, but ValueRaw and FormattedValue still point to the
            ' same objects as the original's.
            newQueryField._firstValue = New FieldValue With {.ValueRaw = Me._firstValue.ValueRaw, .FormattedValue = Me._firstValue.FormattedValue, .ValueAsText = Me._firstValue.ValueAsText}
            newQueryField._secondValue = New FieldValue With {.ValueRaw = Me._secondValue.ValueRaw, .FormattedValue = Me._secondValue.FormattedValue, .ValueAsText = Me._secondValue.ValueAsText}
            ' Each item is rebuilt from its text, key and selected flag, so toggling IsSelected on
            ' the copy leaves the original's items alone. Only those three values are carried
            ' over.
            newQueryField._valueItems = New DataValueItemsCollection
            For Each item As DataValueItem In Me._valueItems
                newQueryField._valueItems.Add(New DataValueItem(item.ItemText, item.ItemKey, item.IsSelected))
            Next
            ' The list is new, so adding or removing rules on one field does not affect the other,
            ' but the BrokenRule objects inside are the same instances.
            newQueryField._brokenRules = New BrokenRuleCollection
            newQueryField._brokenRules.AddRange(Me._brokenRules)
            Return newQueryField
        End Function


    End Class

    Public Class QueryFieldsCollection
        Inherits Obtaza.CodeBase.CollectionBase(Of QueryField)

        ''' <summary>
        ''' Keys the collection by the field's ItemKey. An element that is not a QueryField makes
        ''' the CType throw InvalidCastException.
        ''' </summary>
        Protected Overrides Function GetItemKey(ByVal e As Object) As String
            Dim oField As QueryField
            oField = CType(e, QueryField)
            Return oField.ItemKey
        End Function

    End Class

End Namespace
