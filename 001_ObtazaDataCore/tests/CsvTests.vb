Imports System.IO
Imports Obtaza.CodeBase
Imports Obtaza.Data.Core
Imports Xunit

' The CSV parts that need no OleDb: the managed CSV reader, the CSV adapter's file check, MyString.
Public Class CsvTests
    Private Shared Function Read(ByVal text As String, ByVal header As Boolean) As DataTable
        Dim file As String = Path.GetTempFileName()
        Try
            System.IO.File.WriteAllText(file, text)
            Return New CsvFileReader(file, header).Fill()
        Finally
            System.IO.File.Delete(file)
        End Try
    End Function

    <Fact>
    Public Sub AHeaderNamesTheColumns()
        Dim t As DataTable = Read("Name,Qty" & vbLf & "A,1" & vbLf & "B,2", True)
        Assert.Equal(2, t.Rows.Count)
        Assert.Equal("2", t.Rows(1)("Qty"))
    End Sub

    <Fact>
    Public Sub WithoutAHeaderEveryLineIsARow()
        Dim t As DataTable = Read("A,1" & vbLf & "B,2", False)
        Assert.Equal("F1", t.Columns(1).ColumnName)
        Assert.Equal("A", t.Rows(0)("F0"))
    End Sub

    <Fact>
    Public Sub AnExtraCommaNamesItsLine()
        Dim ex = Assert.Throws(Of Exception)(Function() Read("Name,Qty" & vbLf & "A,1,x", True))
        Assert.Contains("Line '2'", ex.Message)
    End Sub

    <Fact>
    Public Sub TheAdapterRefusesAMissingFile()
        Assert.Throws(Of FileNotFoundException)(Sub() Call New CsvDataAdapter(Path.GetTempPath() & "none.csv").Fill(New DataTable()))
    End Sub

    <Fact>
    Public Sub MyStringCutsFromEitherEnd()
        Assert.Equal("DE", MyString.ReverseSubstring("ABCDE", 2))
        Assert.Equal("", MyString.ReverseSubstring("AB", 5))
        Assert.Equal("ABC", MyString.Substring("ABCDE", 3))
        Assert.Equal("AB", MyString.Substring("AB", 5))
    End Sub
End Class
