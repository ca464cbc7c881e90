Option Explicit On
Option Strict On

Namespace Data.Core

    ''' <summary>
    ''' Holds one top-level Filters group. Each Add call appends a group to it, so the top level
    ''' always contains groups rather than loose filters.
    ''' </summary>
    Public Class Query
        Private _oQueryFilters As Filters
        Public Sub New()
            Me._oQueryFilters = New Filters
        End Sub

        Public Sub Add(ByVal oFilters As Filters)
            Me._oQueryFilters.Add(oFilters)
        End Sub

        ''' <summary>
        ''' Wraps a single filter in its own And group before adding it, which keeps the top level
        ''' uniform with the other Add overload.
        ''' </summary>
        Public Sub Add(ByVal oFilter As Filter)
            Dim oFilters As New Filters(LogicalOperator.And)
            oFilters.Add(oFilter)
            Me._oQueryFilters.Add(oFilters)
        End Sub

        Public ReadOnly Property Filters() As Filters
            Get
                Return Me._oQueryFilters
            End Get
        End Property

    End Class

End Namespace
