Imports Obtaza.Data.Core

Namespace Data.Core


    ''' <summary>
    ''' A plain typed list with no members of its own; because it is a List(Of T), it keeps whatever
    ''' operators are added, in order, and does not reject duplicates.
    ''' </summary>
    Public Class SqlComparisionOperators
        Inherits List(Of SqlComparisionOperator)
    End Class

    ''' <summary>
    ''' Pairs a FilterOperator with display text, for use in lists that let a user pick a filter.
    ''' </summary>
    Public Class SqlComparisionOperator
        Inherits CodeBase.ListItem

        ''' <summary>
        ''' Every pattern operator returns LIKE here, while OperatorKeyword for the same operators
        ''' holds "%". The two methods are not interchangeable.
        ''' </summary>
        Public Shared Function GetKeyword(ByVal filterOperator As Obtaza.Data.Core.FilterOperator) As String

            ' Maps an operator to the SQL keyword placed between a column and its value; for
            ' example GreaterThanOrEqualsTo gives ">=", and Between gives "BETWEEN", which in SQL
            ' needs two bounds joined by AND.
            Select Case filterOperator
                Case Obtaza.Data.Core.FilterOperator.IsEqualsTo
                    Return "="

                Case Obtaza.Data.Core.FilterOperator.GreaterThan
                    Return ">"

                Case Obtaza.Data.Core.FilterOperator.GreaterThanOrEqualsTo
                    Return ">="

                Case Obtaza.Data.Core.FilterOperator.LessThan
                    Return "<"

                Case Obtaza.Data.Core.FilterOperator.LessThanOrEqualsTo
                    Return "<="

                Case Obtaza.Data.Core.FilterOperator.IsNotEqualsTo
                    Return "<>"

                ' Both negative pattern operators map to the same keyword, so the result alone
                ' cannot tell IsNotLike from DoesNotContain.
                Case Obtaza.Data.Core.FilterOperator.IsNotLike, Obtaza.Data.Core.FilterOperator.DoesNotContain
                    Return "NOT LIKE"

                Case Obtaza.Data.Core.FilterOperator.Between
                    Return "BETWEEN"

                ' Four operators collapse into one keyword here, so the string "LIKE" cannot be
                ' mapped back to a single FilterOperator.
                Case Obtaza.Data.Core.FilterOperator.IsLike, _
                    Obtaza.Data.Core.FilterOperator.Contains, _
                    Obtaza.Data.Core.FilterOperator.StartWith, Obtaza.Data.Core.FilterOperator.EndsWith
                    Return "LIKE"

            End Select

            ' All, None and any other value not matched above throw here rather than returning an
            ' empty keyword.
            Throw New ApplicationException(String.Format("Filter operator {0} is not supported", filterOperator.ToString))

        End Function

        ''' <summary>
        ''' Set only in the constructor and exposed read-only through OperatorKeyword, so an
        ''' instance's keyword never changes after it is created.
        ''' </summary>
        Private _keyword As String = String.Empty

        ''' <summary>
        ''' Each of these shared properties builds a new instance on every read. Two reads are never
        ''' the same reference, so compare by OperatorID instead.
        ''' </summary>
        Public Shared ReadOnly Property All() As SqlComparisionOperator
            Get
                ' All gets the label "All" and an empty keyword, and GetKeyword throws for it, so
                ' it can appear as a list entry but cannot supply a keyword for SQL.
                Return New SqlComparisionOperator(FilterOperator.All, "All")
            End Get
        End Property

        Public Shared ReadOnly Property None() As SqlComparisionOperator
            Get
                ' None behaves like All: OperatorKeyword is empty and GetKeyword throws an
                ' ApplicationException for it.
                Return New SqlComparisionOperator(FilterOperator.None, "None")
            End Get
        End Property


        Public Shared ReadOnly Property IsEquals() As SqlComparisionOperator
            Get
                ' The property is named IsEquals but wraps FilterOperator.IsEqualsTo; the
                ' constructor takes the key from the enum member, not from this property name.
                Return New SqlComparisionOperator(FilterOperator.IsEqualsTo, "Equals")
            End Get
        End Property

        Public Shared ReadOnly Property Between() As SqlComparisionOperator
            Get
                ' For Between, OperatorKeyword and GetKeyword agree, and both give "BETWEEN".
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
                ' DoesNotContain gets "%" as its keyword, but this operator gets an empty
                ' OperatorKeyword, although GetKeyword treats the two alike.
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
                ' The property is StartsWith but the enum member is StartWith, so the key passed
                ' to the base is the enum member name StartWith.
                Return New SqlComparisionOperator(FilterOperator.StartWith, "Starts with")
            End Get
        End Property

        Public Shared ReadOnly Property EndsWith() As SqlComparisionOperator
            Get
                Return New SqlComparisionOperator(FilterOperator.EndsWith, "Ends with")
            End Get
        End Property


        ''' <summary>
        ''' IsNotLike, All and None have no branch below, so their keyword stays an empty string.
        ''' </summary>
        Public Sub New(ByVal operatorID As FilterOperator, ByVal friendlyText As String)

            ' Enum ToString yields the member name, for example "GreaterThan", so the key is a
            ' name rather than the numeric value of the operator.
            MyBase.New(friendlyText, operatorID.ToString)

            ' Each operator matches at most one branch. Five pattern operators (Contains,
            ' DoesNotContain, EndsWith, IsLike, StartWith) receive "%". The comparison operators
            ' receive the same text that GetKeyword returns, so LessThanOrEqualsTo gives "<=" from
            ' both.
            If operatorID = FilterOperator.Between Then
                _keyword = "BETWEEN"
            ElseIf operatorID = FilterOperator.Contains Then
                ' The pattern operators store the wildcard character as the keyword, not the LIKE
                ' keyword.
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
        ''' ToString returns ItemKey, the same value as OperatorID, so list controls that fall back
        ''' on ToString show that value rather than FriendlyText.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return ItemKey
        End Function

        ''' <summary>
        ''' The value is a string, not a FilterOperator, so comparing it with an enum value needs
        ''' that value's ToString, for example FilterOperator.Between.ToString.
        ''' </summary>
        Public ReadOnly Property OperatorID() As String
            Get
                Return ItemKey
            End Get
        End Property

        ''' <summary>
        ''' For IsLike, Contains, StartWith and EndsWith this gives "%", not "LIKE"; code that
        ''' builds the comparison itself should call GetKeyword.
        ''' </summary>
        Public ReadOnly Property OperatorKeyword() As String
            Get
                Return _keyword
            End Get
        End Property

        Public ReadOnly Property FriendlyText() As String
            Get
                Return ItemText
            End Get
        End Property

    End Class

End Namespace
