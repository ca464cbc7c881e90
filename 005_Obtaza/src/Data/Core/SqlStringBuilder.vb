' Shared helpers that write fragments of SQL text: a date literal converted to a formatted string,
' and a retired mapping from filter operators to comparison keywords.
Namespace Data.Core

    Public Class SqlStringBuilder

        ''' <summary>
        ''' Shared and writable, so a change affects every caller in the process.
        ''' </summary>
        Public Shared LikeOperatorCharacter As String = "%"
        Public Shared StringFormatCharacter As String = "'"

        Public Shared Function FormatDate(ByVal inputDate As DateTime) As Object
            Return FormatDate(inputDate, 120)
        End Function

        ''' <summary>
        ''' Only the date part is kept, as yyyyMMdd in invariant culture, which SQL Server reads the
        ''' same way under any language setting; with the default style 120 the VARCHAR(10) cut
        ''' leaves yyyy-mm-dd.
        ''' </summary>
        Public Shared Function FormatDate(ByVal inputDate As DateTime, ByVal sqldateformat As Integer) As Object
            Return String.Format("CONVERT(VARCHAR(10),CAST('{0}' AS DATETIME),{1})", inputDate.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture), sqldateformat)
        End Function

        ''' <summary>
        ''' Marked as an error, so any call to this method fails to compile.
        ''' </summary>
        <Obsolete("This method is obsolete now. Please use SqlComparisionOperator.GetKeyword() instead", True)> _
        Public Shared Function GetCriteriaKeyword(ByVal filterOperator As Obtaza.Data.Core.FilterOperator) As String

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

                ' Several operators share one keyword; the wildcard placement that tells them
                ' apart is not added here.
                Case Obtaza.Data.Core.FilterOperator.IsNotLike, Obtaza.Data.Core.FilterOperator.DoesNotContain
                    Return "NOT LIKE"

                Case Obtaza.Data.Core.FilterOperator.Between
                    Return "BETWEEN"

                Case Obtaza.Data.Core.FilterOperator.IsLike, _
                    Obtaza.Data.Core.FilterOperator.Contains, _
                    Obtaza.Data.Core.FilterOperator.StartWith, Obtaza.Data.Core.FilterOperator.EndsWith
                    Return "LIKE"

            End Select

            ' Reached only for operators not listed above.
            Throw New ApplicationException(String.Format("Filter operator {0} is not supported", filterOperator.ToString))

        End Function

    End Class
End Namespace
