    ''' <summary>
    ''' Comparison operators for a filter condition: None and All, equality, ordering, like and
    ''' contains tests, starts-with, ends-with and Between.
    ''' </summary>
    Public Enum FilterOperator
        None = 0
        All = 1
        IsEqualsTo = 2
        IsNotEqualsTo = 3
        LessThan = 4
        LessThanOrEqualsTo = 5
        GreaterThan = 6
        GreaterThanOrEqualsTo = 7
        IsLike = 8
        IsNotLike = 9
        Contains = 10
        DoesNotContain = 11
        StartWith = 12
        EndsWith = 13
        Between = 14
    End Enum
