Imports Obtaza.Data.Core
Imports Obtaza.Security
Imports Xunit

' A table object of the library saved and read back through its stored procedures on the stand-in.
Public Class PersistentObjectTests
    Implements IClassFixture(Of SqlServerStandIn)
    Private ReadOnly _server As New ServerConnection

    Public Sub New(ByVal standIn As SqlServerStandIn)
        _server.ConnectionString = standIn.ConnectionString
    End Sub

    Private Function Roles() As PersistentSysRoleCollection(Of PersistentSysRole)
        Return New PersistentSysRoleCollection(Of PersistentSysRole)(_server)
    End Function

    Private Function NewRole(ByVal name As String) As PersistentSysRole
        Dim role As PersistentSysRole = Roles().AddNew()
        role.RowState = DataRowState.Added
        role.RoleName = name
        role.Description = "Counter staff"
        role.CreatedBy = "admin"
        Return role
    End Function

    <Fact>
    Public Sub ARoleIsInsertedLoadedUpdatedAndDeleted()
        Dim role As PersistentSysRole = NewRole("Clerks")
        role.DateCreated = Date.Now
        role.Update()
        Assert.True(role.SysRoleID > 1) ' the identity the insert returned
        Dim found = Roles()
        Assert.True(found.Load(role.SysRoleID))
        Assert.Equal("Clerks", found(0).RoleName)
        found(0).Description = "Back office"
        Assert.Equal(DataRowState.Modified, found(0).RowState)
        found(0).Update()
        Assert.False(found(0).IsDirty)
        Dim again = Roles()
        again.Load(role.SysRoleID)
        Assert.Equal("Back office", again(0).Description)
        again(0).RowState = DataRowState.Deleted
        again(0).Update()
        Assert.False(Roles().Load(role.SysRoleID))
    End Sub

    <Fact>
    Public Sub AnInvalidRoleIsRefusedBeforeTheServer()
        Dim role As PersistentSysRole = NewRole(New String("x"c, 31)) ' too long, and no creation date
        Dim e As AvValidationException = Assert.Throws(Of AvValidationException)(Sub() role.Update())
        Assert.Equal(2, e.ExceptionList.Count) ' each failing field is reported
        Assert.Equal(DataRowState.Added, role.RowState)
        Dim all = Roles()
        all.Load()
        Assert.DoesNotContain(all, Function(r) r.Description = "Counter staff")
    End Sub

    <Fact>
    Public Sub AMissingRoleThrowsWhenTheCollectionSaysSo()
        Dim found = Roles()
        found.ThrowNoDataException = True
        Assert.Throws(Of AvNoRecordsFoundException)(Sub() found.Load(999))
    End Sub

    <Fact>
    Public Sub ASearchFindsTheRowsOfEveryFilterGroup()
        For Each name As String In {"Tellers", "Cashiers", "Porters"}
            Dim role As PersistentSysRole = NewRole(name)
            role.DateCreated = Date.Now
            role.Update()
        Next
        Dim q As New Query()
        q.Add(New Filter(New DataField("RoleName", GetType(String)), "Tellers"))
        q.Add(New Filter(New DataField("RoleName", GetType(String)), "Cashiers"))
        Dim found = Roles()
        Assert.True(found.Search(q))
        Assert.Equal({"Cashiers", "Tellers"}, found.Select(Function(r) r.RoleName).OrderBy(Function(n) n))
    End Sub
End Class
