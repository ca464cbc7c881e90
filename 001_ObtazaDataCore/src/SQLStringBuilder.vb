''' <summary>
''' Shared helpers for building SQL text. It holds two public shared strings, one for the LIKE
''' wildcard and one for the string quote; FormatDate, which returns a CONVERT expression rather
''' than a date value; and an operator-to-keyword mapping that can no longer be called.
''' </summary>
Public Class SqlStringBuilder


    ''' <summary>
    ''' These are public, mutable shared fields; a change made anywhere applies to every caller in
    ''' the process.
    ''' </summary>
    Public Shared LikeOperatorCharacter As String = "%"
    Public Shared StringFormatCharacter As String = "'"

    Public Shared Function FormatDate(ByVal inputDate As Date) As Object
        ' Returns SQL text typed as Object; style 120 is used when none is given.
        Return FormatDate(inputDate, 120)
    End Function

    Public Shared Function FormatDate(ByVal inputDate As Date, ByVal sqldateformat As Integer) As Object
        ' Returns SQL text, not a value. The date is written as yyyyMMdd, which the server reads
        ' alike under every language setting, and CONVERT then applies the style.
        Return String.Format("CONVERT(VARCHAR(10),CAST('{0}' AS DATETIME),{1})", inputDate.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture), sqldateformat)
    End Function

    ''' <summary>
    ''' The True argument makes every call a compile-time error; the same mapping is available in
    ''' SqlComparisionOperator.GetKeyword.
    ''' </summary>
    <Obsolete("This method is obsolete now. Please use SqlComparisionOperator.GetKeyword() instead", True)> _
    Public Shared Function GetCriteriaKeyword(ByVal filterOperator As FilterOperator) As String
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

            ' FilterOperator values with no case here, such as All and None, throw.
            Case Else
                Throw New ApplicationException(String.Format("Filter operator {0} is not supported", filterOperator.ToString))

        End Select
    End Function
End Class
