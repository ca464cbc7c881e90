Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Obtaza.Data.Core

' The SQL Server stand-in (stubs/SqlServer) on a free port over a new database made from the shipped schema.
Public Class SqlServerStandIn
    Implements IDisposable
    Private ReadOnly _db As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".db")
    Private ReadOnly _process As Process
    Public ReadOnly ConnectionString As String

    Public Sub New()
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        _process = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" {1} ""{2}"" ""{3}""",
            Path.Combine(dir, "SqlServerStandIn.exe"), port, _db, Path.Combine(dir, "Obtaza.sql"))) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        _process.StandardOutput.ReadLine() ' it says so once it listens
        ConnectionString = ServerConnection.BuildConnectionString("127.0.0.1," & port, "Obtaza", "sa", "sa")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _process.Kill()
        _process.WaitForExit()
        For Each f As String In {_db, _db & "-wal", _db & "-shm"}
            File.Delete(f)
        Next
    End Sub
End Class
