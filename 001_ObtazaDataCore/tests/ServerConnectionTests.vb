Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Obtaza.Data.Core
Imports Xunit

' The shared connection and its transaction, against the stand-in.
Public Class ServerConnectionTests
    Implements IClassFixture(Of SqlServerStandIn)
    Private ReadOnly _server As New ServerConnection

    Public Sub New(ByVal standIn As SqlServerStandIn)
        _server.ConnectionString = standIn.ConnectionString
    End Sub

    ' A procedure call inside the open transaction, if any
    Private Function Proc(ByVal name As String, ByVal ParamArray values() As Object) As DataTable
        Dim cmd As New SqlCommand(name) With {.CommandType = CommandType.StoredProcedure, .Transaction = _server.ActiveTransaction}
        For i As Integer = 0 To values.Length - 1 Step 2
            cmd.Parameters.AddWithValue(CStr(values(i)), values(i + 1))
        Next
        Return _server.ExecuteCommandAndReturnTable(cmd)
    End Function

    <Fact>
    Public Sub OpensAndRunsTheLibrarysSql()
        _server.Open()
        Assert.Equal(ConnectionState.Open, _server.ActiveConnection.State)
        Dim users As DataTable = _server.ExecuteAndReturnTable("Select * From [SysUser] Order By Username Asc")
        Assert.Equal("admin", users.Rows(0)("Username"))
        Assert.Equal(1, _server.ExecuteNonQuery("Update SysLogin SET LoggedIn=0"))
    End Sub

    <Fact>
    Public Sub RollbackUndoesTheWorkOfTheTransaction()
        _server.BeginTransaction()
        _server.BeginTransaction() ' joins the open one
        Proc("sysrole_DeleteByDbKey", "SysRoleID", 1)
        Assert.Equal(0, Proc("sysrole_SelectByDbKey", "SysRoleID", 1).Rows.Count)
        ' The text helpers run inside the transaction too
        Assert.Equal(0, _server.ExecuteAndReturnTable("Select * From [SysRole] Where SysRoleID = 1").Rows.Count)
        Assert.Equal(0, _server.ExecuteAndReturnDataSet("Select * From [SysRole] Where SysRoleID = 1").Tables(0).Rows.Count)
        _server.Rollback()
        Assert.False(_server.IsTransactionActive)
        Assert.Equal("Administrators", Proc("sysrole_SelectByDbKey", "SysRoleID", 1).Rows(0)("RoleName"))
    End Sub

    <Fact>
    Public Sub CommitKeepsTheWorkOfTheTransaction()
        _server.BeginTransaction()
        Proc("sysrole_Insert", "RoleName", "Clerks", "Description", "Clerks", "BuiltIn", False, "Enabled", True,
             "DateCreated", Date.Now, "CreatedBy", "admin", "RecordTimeStamp", Date.Now)
        _server.Commit()
        Using c As Common.DbConnection = _server.GetNewConnection() ' another session sees it
            Dim cmd As Common.DbCommand = c.CreateCommand()
            cmd.CommandText = "Select Count(*) From [SysRole] Where RoleName = 'Clerks'"
            Assert.Equal(1, CInt(cmd.ExecuteScalar()))
        End Using
    End Sub

    <Fact>
    Public Sub AFailedOpenBecomesAnApplicationException()
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Dim server As New ServerConnection With {.ConnectionString = ServerConnection.BuildConnectionString("127.0.0.1," & port, "Obtaza", "sa", "sa") & ";Connect Timeout=1"}
        Dim e As ApplicationException = Assert.Throws(Of ApplicationException)(Sub() server.Open())
        Assert.StartsWith("Following error occured while opening connection to specified server, ", e.Message)
    End Sub

    ' The servers' table as SMO lists it (name, server, instance, clustered, version, local) gives instances shown by name.
    <Fact>
    Public Sub ListedInstancesShowTheirName()
        Dim t As New DataTable()
        For Each c As String In {"Name", "Server", "Instance", "IsClustered", "Version", "IsLocal"}
            t.Columns.Add(c)
        Next
        t.Rows.Add("HOST\SQL1", "HOST", "SQL1", "False", "15.0", "True")
        Assert.Equal("HOST\SQL1", String.Join(",", New SQLServerInstances(Of SQLServerInstance)(t)))
    End Sub
End Class
