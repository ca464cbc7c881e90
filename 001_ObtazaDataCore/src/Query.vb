''' <summary>
''' QueryFieldsCollection keys each QueryField by its ItemKey. Query keeps a top-level Filters
''' group, and both of its Add methods put whole groups into it; a single Filter is first wrapped in
''' its own And group.
''' </summary>
Public Class QueryFieldsCollection
    Inherits CodeBase.CollectionBase(Of QueryField)

    Protected Overrides Function GetItemKey(ByVal e As Object) As String
        Dim currentItem As QueryField = CType(e, QueryField)
        Return currentItem.ItemKey
    End Function
End Class


Public Class Query
    Private _oQueryFilters As Filters

    Public Sub New()
        _oQueryFilters = New Filters()
    End Sub

    Public Sub Add(ByVal oFilters As Filters)
        _oQueryFilters.Add(oFilters)
    End Sub

    Public Sub Add(ByVal oFilter As Filter)
        Dim oFilters As New Filters(LogicalOperator.And)
        oFilters.Add(oFilter)
        _oQueryFilters.Add(oFilters)
    End Sub

    Public ReadOnly Property Filters() As Filters
        Get
            Return _oQueryFilters
        End Get
    End Property

End Class
