' Models query filters as a tree. A Filters list holds single Filter entries and nested Filters
' groups, and its LogicalOperator, Or by default, says how the entries combine. Each Filter takes
' a DataField's name, data type and key flag and adds a comparison value held as text, plus a
' FilterOperator that defaults to IsEqualsTo.
#Region " Imports statements "
Imports Obtaza.CodeBase
#End Region


#Region " Data Query DataObjects "

    ''' <summary>
    ''' represents a set of filters and how they are combined using a logical operator while 
    ''' executing a query
    ''' </summary>
    Public Class Filters : Inherits ArrayList
#Region " Member Variables "
        ''' <summary>
        ''' Stays Or unless it is set through the constructor or the property.
        ''' </summary>
        Private _logicalOperator As LogicalOperator = LogicalOperator.Or
#End Region

#Region " Constructors "
        Public Sub New()
        End Sub

        Public Sub New(ByVal logicalOperator As LogicalOperator)
            Me._logicalOperator = logicalOperator
        End Sub
#End Region

#Region " Properties "
        Public Property LogicalOperator() As LogicalOperator
            Get
                Return (Me._logicalOperator)
            End Get
            Set(ByVal value As LogicalOperator)
                Me._logicalOperator = value
            End Set
        End Property
#End Region

#Region " Public Methods "
        ''' <summary>
        ''' Every Add overload appends at the end by inserting at Count and returns the new entry's
        ''' index, so the third Add returns 2. This overload accepts any object without checking its
        ''' type.
        ''' </summary>
        Public Overloads Overrides Function Add(ByVal value As Object) As Integer
            MyBase.Insert(MyBase.Count, value)
            Return MyBase.Count - 1
        End Function

        Public Overloads Function Add(ByVal filter As Filter) As Integer
            MyBase.Insert(MyBase.Count, filter)
            Return MyBase.Count - 1
        End Function

        ''' <summary>
        ''' Adds the whole group as one nested entry rather than merging its items, so the group
        ''' keeps its own LogicalOperator. It returns the index the group took.
        ''' </summary>
        Public Overloads Function Add(ByVal filters As Filters) As Integer
            Dim pos As Integer = MyBase.Count
            MyBase.Insert(MyBase.Count, filters)
            Return pos
        End Function

#End Region

    End Class

    ''' <summary>
    ''' represents a filter to be used while executing a query
    ''' </summary>
    Public Class Filter : Inherits DataField
#Region " Member Variables "
        Private _filterValue As String = String.Empty
        ''' <summary>
        ''' Equality unless FilterOperator is changed.
        ''' </summary>
        Private _operator As FilterOperator = FilterOperator.IsEqualsTo
#End Region

#Region " Constructor "
        Sub New(ByVal field As DataField, ByVal value As String)
            ' Passes the field's name, data type and key flag to the base, while the value is
            ' stored as a string whatever the DataType.
            MyBase.New(field.FieldName, field.DataType, field.IsKeyField)
            Me._filterValue = value
        End Sub

#End Region

#Region " Properties "
        Public Property Value() As String
            Get
                Return (Me._filterValue)
            End Get
            Set(ByVal value As String)
                Me._filterValue = value
            End Set
        End Property

        ''' <summary>
        ''' specifies how the field and the value should be compared for filtering
        ''' </summary>
        Public Property FilterOperator() As FilterOperator
            Get
                Return (Me._operator)
            End Get
            Set(ByVal value As FilterOperator)
                Me._operator = value
            End Set
        End Property
#End Region

    End Class

#End Region

