' Describes the comparison operators offered for query filters. Each SqlComparisionOperator pairs
' a FilterOperator with friendly text, stored in ListItem as text and key, where the key is the
' enum member's name. The constructor also sets a separate keyword. The shared properties build a
' fresh instance for each operator, and SqlComparisionOperators is a plain list to hold them. The
' shared GetKeyword maps a FilterOperator to its SQL keyword, while OperatorKeyword on an instance
' gives "%" for the LIKE-style operators, so the two do not agree for that group.
Imports Obtaza.CodeBase
''' <summary>
''' Its constructor adds nothing, so the list starts empty.
''' </summary>
Public Class SqlComparisionOperators
    Inherits List(Of SqlComparisionOperator)
    Public Sub New()

    End Sub
End Class

Public Class SqlComparisionOperator
    Inherits ListItem
    ''' <summary>
    ''' Keeps String.Empty for any operator the constructor has no branch for: All, None and
    ''' IsNotLike.
    ''' </summary>
    Private _keyword As String = String.Empty

    ''' <summary>
    ''' Several operators share one keyword, so Contains, StartWith and EndsWith all give "LIKE";
    ''' only the keyword is returned and no wildcard is added.
    ''' </summary>
    Public Shared Function GetKeyword(ByVal filterOperator As FilterOperator) As String
        Select Case filterOperator
            Case filterOperator.IsEqualsTo
                Return "="
            Case filterOperator.GreaterThan
                Return ">"
            Case filterOperator.GreaterThanOrEqualsTo
                Return ">="
            Case filterOperator.LessThan
                Return "<"
            Case filterOperator.LessThanOrEqualsTo
                Return "<="
            Case filterOperator.IsNotEqualsTo
                Return "<>"
            Case filterOperator.IsNotLike, filterOperator.DoesNotContain
                Return "NOT LIKE"
            Case filterOperator.Between
                Return "BETWEEN"
            Case filterOperator.IsLike, filterOperator.Contains, _
            filterOperator.StartWith, filterOperator.EndsWith
                Return "LIKE"

            ' All and None reach this branch and throw.
            Case Else
                Throw New ApplicationException(String.Format("Filter operator {0} is not supported", filterOperator.ToString))

        End Select
    End Function

    ''' <summary>
    ''' Each read builds a new instance, so two reads are separate objects; compare them by
    ''' OperatorID.
    ''' </summary>
    Public Shared ReadOnly Property All() As SqlComparisionOperator
        Get
            Return New SqlComparisionOperator(FilterOperator.All, "All")
        End Get
    End Property
    Public Shared ReadOnly Property None() As SqlComparisionOperator
        Get
            Return New SqlComparisionOperator(FilterOperator.None, "None")
        End Get
    End Property

    Public Shared ReadOnly Property IsEquals() As SqlComparisionOperator
        Get
            Return New SqlComparisionOperator(FilterOperator.IsEqualsTo, "Equals")
        End Get
    End Property

    Public Shared ReadOnly Property Between() As SqlComparisionOperator
        Get
            Return New SqlComparisionOperator(FilterOperator.Between, "Is between")
        End Get

    End Property

    Public Shared ReadOnly Property IsNotEqualsTo() As SqlComparisionOperator
        Get
            Return New SqlComparisionOperator(FilterOperator.IsNotEqualsTo, "Is not equal to")
        End Get
    End Property

    Public Shared ReadOnly Property LessThan() As SqlComparisionOperator
        Get
            Return New SqlComparisionOperator(FilterOperator.LessThan, "Is less than")
        End Get
    End Property

    Public Shared ReadOnly Property LessThanOrEqualsTo() As SqlComparisionOperator
        Get
            Return New SqlComparisionOperator(FilterOperator.LessThanOrEqualsTo, "Is less than or equals to")
        End Get
    End Property

    Public Shared ReadOnly Property GreaterThan() As SqlComparisionOperator
        Get
            Return New SqlComparisionOperator(FilterOperator.GreaterThan, "Is greater than")
        End Get
    End Property

    Public Shared ReadOnly Property GreaterThanOrEqualsTo() As SqlComparisionOperator
        Get
            Return New SqlComparisionOperator(FilterOperator.GreaterThanOrEqualsTo, "Is greater than or equals to")
        End Get
    End Property

    Public Shared ReadOnly Property IsLike() As SqlComparisionOperator
        Get
            Return New SqlComparisionOperator(FilterOperator.IsLike, "Is like")
        End Get
    End Property

    Public Shared ReadOnly Property IsNotLike() As SqlComparisionOperator
        Get
            Return New SqlComparisionOperator(FilterOperator.IsNotLike, "Is not like")
        End Get
    End Property

    Public Shared ReadOnly Property Contains() As SqlComparisionOperator
        Get
            Return New SqlComparisionOperator(FilterOperator.Contains, "Contains")
        End Get
    End Property

    Public Shared ReadOnly Property DoesNotContain() As SqlComparisionOperator
        Get
            Return New SqlComparisionOperator(FilterOperator.DoesNotContain, "Does not contain")
        End Get
    End Property
    Public Shared ReadOnly Property StartsWith() As SqlComparisionOperator
        Get
            Return New SqlComparisionOperator(FilterOperator.StartWith, "Starts with")
        End Get
    End Property
    Public Shared ReadOnly Property EndsWith() As SqlComparisionOperator
        Get
            Return New SqlComparisionOperator(FilterOperator.EndsWith, "Ends with")
        End Get
    End Property

    Sub New(ByVal operatorID As FilterOperator, ByVal friendlyText As String)
        ' The key is the enum member's name, so FilterOperator.StartWith gets the key "StartWith"
        ' while its friendly text is "Starts with".
        MyBase.New(friendlyText, operatorID.ToString)
        If operatorID = FilterOperator.Between Then
            _keyword = "BETWEEN"
        ElseIf operatorID = FilterOperator.Contains Then
            ' The LIKE-style operators store the "%" wildcard, not a keyword, so OperatorKeyword
            ' alone cannot tell Contains from DoesNotContain.
            _keyword = "%"
        ElseIf operatorID = FilterOperator.DoesNotContain Then
            _keyword = "%"
        ElseIf operatorID = FilterOperator.EndsWith Then
            _keyword = "%"
        ElseIf operatorID = FilterOperator.GreaterThan Then
            _keyword = ">"
        ElseIf operatorID = FilterOperator.GreaterThanOrEqualsTo Then
            _keyword = ">="
        ElseIf operatorID = FilterOperator.IsEqualsTo Then
            _keyword = "="
        ElseIf operatorID = FilterOperator.IsLike Then
            _keyword = "%"
        ElseIf operatorID = FilterOperator.IsNotEqualsTo Then
            _keyword = "<>"
        ElseIf operatorID = FilterOperator.LessThan Then
            _keyword = "<"
        ElseIf operatorID = FilterOperator.LessThanOrEqualsTo Then
            _keyword = "<="
        ElseIf operatorID = FilterOperator.StartWith Then
            _keyword = "%"

        End If
    End Sub

    ''' <summary>
    ''' String conversion yields the enum name, not the friendly text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return MyBase.ItemKey
    End Function

    ''' <summary>
    ''' A String holding the enum name, e.g. "IsEqualsTo", not a FilterOperator value.
    ''' </summary>
    Public ReadOnly Property OperatorID() As String
        Get
            Return MyBase.ItemKey

        End Get
    End Property

    Public ReadOnly Property OperatorKeyword() As String
        Get
            Return _keyword
        End Get
    End Property
    Public ReadOnly Property FriendlyText() As String
        Get
            Return MyBase.ItemText
        End Get
    End Property

End Class
