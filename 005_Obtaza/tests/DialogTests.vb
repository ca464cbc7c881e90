Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports Obtaza.Data.Core
Imports Obtaza.Windows.Forms
Imports Obtaza.Windows.Forms.XGrid
Imports Xunit

' W1-W6: the library's dialogs against the SQL Server stand-in and an aiosmtpd sink; run under xvfb-run -a.
Public Class DialogTests
    Implements IClassFixture(Of SqlServerStandIn)
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))

    Public Sub New(ByVal server As SqlServerStandIn)
        Obtaza.Windows.Forms.Application.DataServer = New ServerConnection With {.ConnectionString = server.ConnectionString}
        Directory.CreateDirectory(_dir)
    End Sub

    Private Shared Function C(Of T)(ByVal parent As Control, ByVal name As String) As T
        Return CType(CObj(parent.Controls.Find(name, True)(0)), T)
    End Function

    ' Runs body while a timer acts on the windows it opens: a window whose type is the next step's gets that step;
    ' message boxes (forms under Mono) are answered Yes and their texts kept.
    Private Shared Function Driving(ByVal body As Action, ByVal ParamArray steps() As (Name As String, Act As Action(Of Form))) As List(Of String)
        Dim texts As New List(Of String), n As Integer = 0
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form).ToList()
                                       Dim m As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                                       If m IsNot Nothing AndAlso f.Visible Then
                                           texts.Add(CStr(m.GetValue(f))) : f.DialogResult = DialogResult.Yes
                                       ElseIf n < steps.Length AndAlso f.Visible AndAlso f.GetType().Name = steps(n).Name Then
                                           n += 1 : steps(n - 1).Act(f)
                                       End If
                                   Next
                               End Sub
            t.Start()
            body()
        End Using
        Return texts
    End Function

    Private Shared Sub Key(ByVal c As Control, ByVal k As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, {New KeyEventArgs(k)})
    End Sub

    Private Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
    End Function

    ' W1: a mail service entered in the setup form is saved; its test dialog sends a mail to an SMTP sink.
    <Fact>
    Public Sub W1_MailServiceIsSavedAndSendsATestMail()
        Dim port As Integer = FreePort()
        Using f As New MailServiceSetupForm
            f.InitializeForm(0)
            f.Show()
            C(Of Control)(f, "TextEdit1").Text = "W1 office"
            C(Of Control)(f, "txtExchange").Text = "127.0.0.1"
            C(Of Control)(f, "txtPortNumber").Text = port.ToString()
            C(Of Control)(f, "txtFrom").Text = "from@example.test"
            C(Of Control)(f, "txtTo").Text = "to@example.test"
            f.ValidateChildren()
            C(Of IButtonControl)(f, "btnSave").PerformClick()
            Assert.Equal(DialogResult.OK, f.DialogResult)
        End Using
        Dim all As New MailServices
        all.Load()
        Dim svc As MailService = all.Single(Function(s) s.ServiceName = "W1 office")
        Assert.Equal({"127.0.0.1", port.ToString(), "True"}, {svc.ServerName, svc.PortNumber.ToString(), svc.UseNetworkCredential.ToString()})

        Dim start As New ProcessStartInfo("/usr/bin/aiosmtpd", "-n -l 127.0.0.1:" & port) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        start.EnvironmentVariables("PYTHONUNBUFFERED") = "1"
        Using sink As Process = Process.Start(start), t As New MailServerTestForm
            For i As Integer = 1 To 100
                Try
                    Call New TcpClient("127.0.0.1", port).Close()
                    Exit For
                Catch ex As SocketException
                    Threading.Thread.Sleep(100)
                End Try
            Next
            t.InitializeForm(svc)
            t.Show()
            C(Of Control)(t, "txtSubject").Text = "W1 test mail"
            C(Of Control)(t, "txtMessage").Text = "Hello"
            Dim texts As List(Of String) = Driving(Sub() C(Of IButtonControl)(t, "btnSend").PerformClick())
            sink.Kill()
            Assert.StartsWith("Message successfully created", texts.Single())
            Dim received As String = sink.StandardOutput.ReadToEnd()
            Assert.Contains("Subject: W1 test mail", received)
            Assert.Contains("To: to@example.test", received)
        End Using
    End Sub
    ' W2: field labels of the table picked are edited in the grid and saved row by row; the programs list shows its nine columns.
    <Fact>
    Public Sub W2_FieldSettingsPerTableAndProgramsList()
        For Each fs As String() In {({"W2Customer", "Name"}), ({"W2Customer", "Town"}), ({"W2Supplier", "Code"})}
            Dim s As FieldSetting = New FieldSettings().AddNew()
            s.SysFieldSettingID = 0 : s.TableName = fs(0) : s.FieldName = fs(1) : s.UserLabel = fs(1) : s.PreferredWidth = 80
            s.Update()
        Next
        Using f As New ManageFieldSettingForm
            f.InitializeForm()
            f.Show()
            Dim cbo As ComboBox = C(Of ComboBox)(f, "cboCatalogs")
            cbo.SelectedIndex = cbo.Items.Cast(Of Object).ToList().FindIndex(Function(i) i.ToString() = "W2Customer")
            Dim grid As XGridControl = C(Of XGridControl)(f, "xgrid")
            Assert.Equal({"Name", "Town"}, grid.DataRows.Cast(Of Xceed.Grid.DataRow).Select(Function(r) CStr(r.Cells("FieldName").Value)))
            Dim row As Xceed.Grid.DataRow = grid.DataRows(1)
            grid.CurrentRow = row
            Key(grid, Keys.Right) : Key(grid, Keys.F2)
            Dim editor As TextBox = grid.Controls.OfType(Of TextBox)().Single()
            editor.Text = "City"
            Key(editor, Keys.Enter) : Key(grid, Keys.Enter)
        End Using
        Dim saved As New FieldSettings
        saved.Load("W2Customer")
        Assert.Equal({"Name", "City"}, saved.Select(Function(s) s.UserLabel))

        Dim p As SysProgram = New SysPrograms().AddNew()
        p.SysProgramName = "W2 import" : p.ProgramDescription = "d" : p.ExecutablePath = "/bin/true" : p.LogDir = "/tmp"
        p.ScheduleInfo = "daily" : p.LastRunStatus = "ok" : p.Creator = "admin" : p.LastRunTime = Now : p.NextRunTime = Now.AddDays(1)
        p.Update()
        Using f As New ManageSysProgramForm
            f.Show()
            Dim grid As XGridControl = C(Of XGridControl)(f, "xgrid")
            Assert.Equal("W2 import", grid.DataRows.Cast(Of Xceed.Grid.DataRow).Single(Function(r) CInt(r.Cells("SysProgramID").Value) = p.SysProgramID).Cells("SysProgramName").Value)
            Assert.Equal(9, grid.Columns.Cast(Of Xceed.Grid.Column).Count(Function(c) c.Visible))
        End Using
    End Sub
End Class
