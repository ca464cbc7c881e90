Imports System.IO
Imports Obtaza.Data.Core
Imports Xunit

Public Class QueryTests
    ' Reaches the collection base's protected clause builders, as a subclass in the library does.
    Private Class Probe
        Inherits BaseDataObjectCollection(Of Object)
        Public Function Where(ByVal f As Filters) As String
            Return ProcessFilters(f)
        End Function
        Public Function SearchClause(ByVal field As DataField, ByVal value As String) As String
            Return BuildWhereClause(field, value)
        End Function
    End Class

    <Fact>
    Public Sub FiltersBuildAGroupedWhereClause()
        Dim name As New Filter(New DataField("Name", GetType(String)), "O'Brien")
        Dim since As New Filter(New DataField("Created", GetType(DateTime)), "2026-12-01 10:00")
        since.FilterOperator = FilterOperator.GreaterThanOrEqualsTo
        Dim group As New Filters(LogicalOperator.And)
        group.Add(name)
        group.Add(since)
        Dim outer As New Filters()
        outer.Add(group)
        outer.Add(New Filter(New DataField("Id", GetType(Integer)), "7"))
        Assert.Equal("( ( (Name = 'O''Brien') And (Created >= '2026-12-01')) Or (Id = '7'))", New Probe().Where(outer))
        Dim q As New Query()
        q.Add(name)
        Assert.Equal(LogicalOperator.And, CType(q.Filters(0), Filters).LogicalOperator)
    End Sub

    <Fact>
    Public Sub OperatorsAndSearchClausesFollowTheirRules()
        Assert.Equal({"NOT LIKE", "NOT LIKE"}, {SqlComparisionOperator.GetKeyword(FilterOperator.IsNotLike), SqlComparisionOperator.GetKeyword(FilterOperator.DoesNotContain)})
        Assert.Throws(Of ApplicationException)(Function() SqlComparisionOperator.GetKeyword(FilterOperator.All))
        Dim p As New Probe()
        Assert.Equal("Name LIKE 'a''b%'", p.SearchClause(New DataField("Name", GetType(String)), "a'b"))
        Assert.Equal("Id = '5'", p.SearchClause(New DataField("Id", GetType(Integer)), "5"))
        Assert.Throws(Of ApplicationException)(Function() p.SearchClause(New DataField("D", GetType(DateTime)), "x"))
        Dim likeDate As New Filter(New DataField("D", GetType(DateTime)), "2026-01-01")
        likeDate.FilterOperator = FilterOperator.IsLike
        Assert.Throws(Of ApplicationException)(Function() p.Where(New Filters() From {likeDate}))
        Assert.Equal("CONVERT(VARCHAR(10),CAST('20260105' AS DATETIME),120)", SqlStringBuilder.FormatDate(#1/5/2026#))
    End Sub

    ' A copied field keeps its own values, value items and broken rules.
    <Fact>
    Public Sub ACopiedFieldChangesWithoutTheOriginal()
        Dim qf As New QueryField("Name", "Name", GetType(String))
        qf.ValueItems.Add(New DataValueItem("A", "a"))
        Dim c As QueryField = CType(qf.Copy(), QueryField)
        c.FirstValue.ValueAsText = "x" : c.SecondValue.ValueAsText = "y" : c.ValueItems(0).IsSelected = True
        c.BrokenRules.Add(New BrokenRule(1, New Exception("Too long"), c))
        Assert.Equal({Nothing, Nothing}, {qf.FirstValue.ValueAsText, qf.SecondValue.ValueAsText})
        Assert.Equal({False, True}, {qf.ValueItems(0).IsSelected, c.ValueItems(0).IsSelected})
        Assert.Empty(qf.BrokenRules)
        Dim f As New DataField("Code", GetType(String))
        Dim fc As DataField = CType(f.Copy(), DataField)
        fc.BrokenRules.Add(New BrokenRule(1, New Exception("Too long"), fc))
        Assert.Empty(f.BrokenRules)
    End Sub

    <Fact>
    Public Sub TableExportsEveryColumnFixedWidth()
        Dim t As New DataTableX()
        t.Columns.Add("CD")
        t.Columns.Add("NAME")
        t.Rows.Add("01", "Ann ")
        t.Rows.Add("02", "Bob ")
        t.ExportSettings.WriteHeader = True
        Dim fileName = Path.GetTempFileName()
        t.ExportToFixedFormat(fileName)
        Assert.Equal({"CDNAME", "01Ann ", "02Bob "}, File.ReadAllLines(fileName))
    End Sub

    ' The header is one line with a name per column; a value holding a comma or quote is quoted.
    <Fact>
    Public Sub TableExportsCsvWithOneHeaderLineAndQuotedValues()
        Dim t As New DataTableX()
        t.Columns.Add("CD")
        t.Columns.Add("NAME")
        t.Rows.Add("01", "Smith, Ann")
        t.Rows.Add("02", "5"" disk")
        Dim fileName = Path.GetTempFileName()
        t.ExportToCsv(fileName)
        Assert.Equal({"01,""Smith, Ann""", "02,""5"""" disk"""}, File.ReadAllLines(fileName))
        t.ExportSettings.WriteHeader = True
        t.ExportToCsv(fileName)
        Assert.Equal({"CD,NAME", "01,""Smith, Ann"""}, File.ReadAllLines(fileName).Take(2))
        t.ExportSettings.TerminateLineWithComma = True
        t.ExportToCsv(fileName)
        Assert.Equal({"CD,NAME,", "01,""Smith, Ann"","}, File.ReadAllLines(fileName).Take(2))
    End Sub
End Class
