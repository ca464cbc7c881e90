Imports System.Data.SqlServerCe
Imports System.IO
Imports Obtaza.Data.Core
Imports Xunit

' The SQLCe classes, on a database file each test makes (the SqlServerCe stand-in keeps it in SQLite).
Public Class SqlCeTests
    Implements IDisposable

    ' A record as a user of the library writes one: its own SQL, values as parameters.
    Public Class Note
        Inherits SQLCeBaseDataObject
        Public Id As Integer
        Private _text As String
        Public Property Text As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = value
                DataStateChanged(DataRowState.Modified, "Text")
            End Set
        End Property
        Protected Overrides Sub Populate(ByVal reader As SqlCeDataReader)
            Id = CInt(reader("Id"))
            _text = CStr(reader("Text"))
        End Sub
        Public Overrides Sub Update()
            Dim sql As String = "UPDATE Note SET Text = @p1 WHERE Id = @p0"
            If RowState = DataRowState.Added Then sql = "INSERT INTO Note (Id, Text) VALUES (@p0, @p1)"
            If RowState = DataRowState.Deleted Then sql = "DELETE FROM Note WHERE Id = @p0"
            Dim cmd As New SqlCeCommand(sql, _serverConnection.ActiveConnection)
            cmd.Transaction = _serverConnection.ActiveTransaction
            Dim values() As Object = {Id, _text}
            For i As Integer = 0 To 1
                Dim p As IDbDataParameter = cmd.CreateParameter()
                p.ParameterName = "@p" & i
                p.Value = values(i)
                cmd.Parameters.Add(p)
            Next
            cmd.ExecuteNonQuery()
            RowState = DataRowState.Unchanged
        End Sub
    End Class

    Public Class Notes
        Inherits SQLCeBaseDataObjectCollection(Of Note)
        Public Sub New(ByVal server As SQLCeServerConnection)
            MyBase.New(server)
            _tableName = "Note"
        End Sub
    End Class

    Private ReadOnly _file As String = Path.GetTempFileName() ' an empty file is an empty database
    Private ReadOnly _server As New SQLCeServerConnection With {.ConnectionString = "Data Source=" & _file}

    Public Sub New()
        _server.ExecuteNonQuery("CREATE TABLE Note (Id INT PRIMARY KEY, Text NVARCHAR(50))")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _server.Close()
        File.Delete(_file)
    End Sub

    Private Function NewNote(ByVal id As Integer, ByVal text As String) As Note
        Dim n As New Note With {.RowState = DataRowState.Added, .Id = id}
        CType(n, ISQLCePersistentObject).DBServer = _server
        n.Text = text ' an added record stays Added
        Return n
    End Function

    <Fact>
    Public Sub ARecordIsInsertedLoadedUpdatedAndDeleted()
        NewNote(1, "first").Update()
        Dim notes As New Notes(_server)
        Assert.True(notes.Search(New DataField("Text", GetType(String)), "fir"))
        Assert.Equal(DataRowState.Unchanged, notes(0).RowState)
        notes(0).Text = "second"
        Assert.True(notes(0).IsDirty)
        notes(0).Update()
        Assert.Equal("second", _server.ExecuteAndReturnTable("SELECT Text FROM Note").Rows(0)(0))
        Assert.True(notes.Search(New DataField("Id", GetType(Integer)), "1"))
        Assert.Equal("second", notes(0).Text)
        notes(0).RowState = DataRowState.Deleted
        notes(0).Update()
        Assert.Equal(0, notes.RecordCount)
    End Sub

    <Fact>
    Public Sub RollBackTranUndoesTheInsert()
        Dim n As Note = NewNote(2, "gone")
        n.BeginTran()
        n.Update()
        Assert.Equal(1, New Notes(_server).RecordCount)
        n.RollBackTran()
        Assert.False(_server.IsTransactionActive)
        Assert.Equal(0, New Notes(_server).RecordCount)
    End Sub

    <Fact>
    Public Sub ABlankFilterLoadsNothingAndCanThrow()
        NewNote(3, "kept").Update()
        Dim notes As New Notes(_server) With {.FilterClause = " ", .ThrowNoDataException = True}
        Assert.Throws(Of AvNoRecordsFoundException)(Function() notes.ApplyFilter())
    End Sub

    <Fact>
    Public Sub AMissingDatabaseFileIsNotOpened()
        Dim server As New SQLCeServerConnection With {.ConnectionString = "Data Source=" & _file & ".missing"}
        Dim ex = Assert.Throws(Of ApplicationException)(Sub() server.Open())
        Assert.StartsWith("Following error occured while opening connection", ex.Message)
    End Sub

    <Fact>
    Public Sub CopyIsAShallowCopyOfTheRecord()
        Dim n As Note = NewNote(4, "copied")
        Dim c As Note = n.Copy()
        Assert.NotSame(n, c)
        Assert.Equal("copied", c.Text)
    End Sub
End Class
