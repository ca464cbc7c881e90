Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports Obtaza.Data.Core
Imports Obtaza.Windows.Forms
Imports Obtaza.Windows.Forms.XGrid
Imports Xunit

' The library's dialogs against the SQL Server stand-in and an aiosmtpd sink; run under xvfb-run -a.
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

    ' Runs body while a timer acts on the windows it opens: a window whose type is the next step's gets that step,
    ' posted, so that a window it opens is the next step's; message boxes (forms under Mono) are answered Yes and their texts kept.
    Friend Shared Function Driving(ByVal body As Action, ByVal ParamArray steps() As (Name As String, Act As Action(Of Form))) As List(Of String)
        Dim texts As New List(Of String), n As Integer = 0, failure As Exception = Nothing
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form).ToList()
                                       Dim m As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                                       If m IsNot Nothing AndAlso f.Visible Then
                                           texts.Add(CStr(m.GetValue(f))) : f.DialogResult = DialogResult.Yes
                                       ElseIf n < steps.Length AndAlso f.Visible AndAlso f.GetType().Name = steps(n).Name Then
                                           Dim act As Action(Of Form) = steps(n).Act : n += 1
                                           f.BeginInvoke(New Action(Sub()
                                                                        Try
                                                                            act(f)
                                                                        Catch ex As Exception
                                                                            failure = ex : f.Close()
                                                                        End Try
                                                                    End Sub))
                                       End If
                                   Next
                               End Sub
            t.Start()
            body()
        End Using
        If failure IsNot Nothing Then Throw failure
        Return texts
    End Function

    ' Raises what Windows would (a key press, a box left, the activation a window manager gives: bare Xvfb has none).
    Private Shared Sub Raise(ByVal c As Control, ByVal name As String, ByVal e As EventArgs)
        c.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    Private Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
    End Function

    ' An aiosmtpd sink on 127.0.0.1:port, once it takes connections; its output is the mail it got.
    Friend Shared Function StartSink(ByVal port As Integer) As Process
        Dim start As New ProcessStartInfo("/usr/bin/aiosmtpd", "-n -l 127.0.0.1:" & port) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        start.EnvironmentVariables("PYTHONUNBUFFERED") = "1"
        StartSink = Process.Start(start)
        For i As Integer = 1 To 100
            Try
                Call New TcpClient("127.0.0.1", port).Close()
                Exit For
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Function

    ' A mail service entered in the setup form is saved; its test dialog sends a mail to an SMTP sink.
    <Fact>
    Public Sub MailServiceIsSavedAndSendsATestMail()
        Dim port As Integer = FreePort()
        Using f As New MailServiceSetupForm
            f.InitializeForm(0)
            f.Show()
            C(Of Control)(f, "TextEdit1").Text = "Branch office"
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
        Dim svc As MailService = all.Single(Function(s) s.ServiceName = "Branch office")
        Assert.Equal({"127.0.0.1", port.ToString(), "True"}, {svc.ServerName, svc.PortNumber.ToString(), svc.UseNetworkCredential.ToString()})

        Using sink As Process = StartSink(port), t As New MailServerTestForm
            t.InitializeForm(svc)
            t.Show()
            C(Of Control)(t, "txtSubject").Text = "Service test mail"
            C(Of Control)(t, "txtMessage").Text = "Hello"
            Dim texts As List(Of String)
            Try
                texts = Driving(Sub() C(Of IButtonControl)(t, "btnSend").PerformClick())
            Finally
                sink.Kill()
            End Try
            Assert.StartsWith("Message successfully created", texts.Single())
            Dim received As String = sink.StandardOutput.ReadToEnd()
            Assert.Contains("Subject: Service test mail", received)
            Assert.Contains("To: to@example.test", received)
        End Using
    End Sub

    ' Field labels of the table picked are edited in the grid and saved row by row; a program saves without a message; the programs list shows its nine columns.
    <Fact>
    Public Sub FieldSettingsPerTableAndProgramsList()
        For Each fs As String() In {({"Customer", "Name"}), ({"Customer", "Town"}), ({"Supplier", "Code"})}
            ' The insert sends the key its caller gives (none is a missing parameter); the table numbers its rows.
            Dim s As FieldSetting = New FieldSettings().AddNew()
            s.SysFieldSettingID = 0 : s.TableName = fs(0) : s.FieldName = fs(1) : s.UserLabel = fs(1) : s.PreferredWidth = 80
            s.Update()
        Next
        Using f As New ManageFieldSettingForm
            f.InitializeForm()
            f.Show()
            Dim cbo As ComboBox = C(Of ComboBox)(f, "cboCatalogs")
            cbo.SelectedIndex = cbo.Items.Cast(Of Object).ToList().FindIndex(Function(i) i.ToString() = "Customer")
            Dim grid As XGridControl = C(Of XGridControl)(f, "xgrid")
            Assert.Equal({"Name", "Town"}, grid.DataRows.Cast(Of Xceed.Grid.DataRow).Select(Function(r) CStr(r.Cells("FieldName").Value)))
            Dim row As Xceed.Grid.DataRow = grid.DataRows(1)
            grid.CurrentRow = row
            Raise(grid, "OnKeyDown", New KeyEventArgs(Keys.Right)) : Raise(grid, "OnKeyDown", New KeyEventArgs(Keys.F2))
            Dim editor As TextBox = grid.Controls.OfType(Of TextBox)().Single()
            editor.Text = "City"
            Raise(editor, "OnKeyDown", New KeyEventArgs(Keys.Enter)) : Raise(grid, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        End Using
        Dim saved As New FieldSettings
        saved.Load("Customer")
        Assert.Equal({"Name", "City"}, saved.Select(Function(s) s.UserLabel))

        Dim p As SysProgram = New SysPrograms().AddNew()
        p.SysProgramName = "Nightly import" : p.ProgramDescription = "d" : p.ExecutablePath = "/bin/true" : p.LogDir = "/tmp"
        p.ScheduleInfo = "daily" : p.LastRunStatus = "ok" : p.Creator = "admin" : p.LastRunTime = Now : p.NextRunTime = Now.AddDays(1) : p.Message = Nothing
        p.Update()
        Using f As New ManageSysProgramForm
            f.Show()
            Dim grid As XGridControl = C(Of XGridControl)(f, "xgrid")
            Assert.Equal("Nightly import", grid.DataRows.Cast(Of Xceed.Grid.DataRow).Single(Function(r) CInt(r.Cells("SysProgramID").Value) = p.SysProgramID).Cells("SysProgramName").Value)
            Assert.Equal(9, grid.Columns.Cast(Of Xceed.Grid.Column).Count(Function(c) c.Visible))
        End Using
    End Sub

    ' A blank note is refused, a written one accepted; an image is zoomed, rotated and fitted; a list item is picked.
    <Fact>
    Public Sub NotesImageViewerAndListSelection()
        Using f As New NotesForm
            f.Show()
            Dim texts As List(Of String) = Driving(Sub() C(Of IButtonControl)(f, "ButtonOk").PerformClick())
            Assert.Equal({"Please enter a note, blank entry is not allowed for this operation", "None"}, {texts.Single(), f.DialogResult.ToString()})
            f.Notes = "Left the company"
            C(Of IButtonControl)(f, "ButtonOk").PerformClick()
            Assert.Equal(DialogResult.OK, f.DialogResult)
        End Using

        Dim file As String = Path.Combine(_dir, "w3.png")
        Using b As New Bitmap(400, 100)
            b.Save(file, Imaging.ImageFormat.Png)
        End Using
        Using f As New ImageViewerForm
            f.InitializeForm(file)
            f.Show()
            Dim img As ImageControl = C(Of ImageControl)(f, "ImageControl1")
            Dim tools As ToolStripItemCollection = C(Of ToolStrip)(f, "toolStrip1").Items
            tools("toolZoomIn").PerformClick()
            Assert.Equal(1.25, img.ZoomFactor)
            tools("toolRotateRight").PerformClick()
            Assert.Equal(New Size(100, 400), img.Image.Size)
            tools("toolFittoScreen").PerformClick()
            Assert.Equal(img.ClientSize.Height / 400, img.ZoomFactor)
        End Using

        Using f As New ListSelectionForm
            f.AvailableList = New Obtaza.CodeBase.ListItemCollection From {New Obtaza.CodeBase.ListItem("Admins", "1"), New Obtaza.CodeBase.ListItem("Clerks", "2")}
            f.InitializeForm()
            f.Show()
            C(Of ListBox)(f, "AvailableListBox").SelectedIndex = 1
            C(Of IButtonControl)(f, "btnAdd").PerformClick()
            C(Of IButtonControl)(f, "btnSave").PerformClick()
            Assert.Equal({"Clerks"}, f.SelectedList.Cast(Of Obtaza.CodeBase.ListItem).Select(Function(i) i.ItemText))
            Assert.Equal({"Admins"}, f.AvailableList.Cast(Of Obtaza.CodeBase.ListItem).Select(Function(i) i.ItemText))
            Assert.False(f.DialogCancelled)
        End Using
    End Sub

    ' A job of three steps as a caller hands it to ProgressGrid: the first succeeds, the second fails, the third warns.
    Private Class ImportJob
        Implements ISupportProgress
        Public Event ProcessStart(ByVal sender As Object, ByVal e As EventArgs) Implements ISupportProgress.ProcessStart
        Public Event ProcessEnd(ByVal sender As Object, ByVal e As EventArgs) Implements ISupportProgress.ProcessEnd
        Public Event StepStart(ByVal sender As Object, ByVal e As StepStartEventArgs) Implements ISupportProgress.StepStart
        Public Event StepProgress(ByVal sender As Object, ByVal e As StepProgressEventArgs) Implements ISupportProgress.StepProgress
        Public Event StepEnd(ByVal sender As Object, ByVal e As StepEndEventArgs) Implements ISupportProgress.StepEnd
        Public Event StepError(ByVal sender As Object, ByVal e As StepErrorEventArgs) Implements ISupportProgress.StepError
        Public Event StepWarning(ByVal sender As Object, ByVal e As StepWarningEventArgs) Implements ISupportProgress.StepWarning
        Public Function GetTitle() As String Implements ISupportProgress.GetTitle
            Return "Import"
        End Function
        Public Function GetDescription() As String Implements ISupportProgress.GetDescription
            Return "Imports the day's invoices"
        End Function
        Public Function GetDataSource() As Object Implements ISupportProgress.GetDataSource
            Dim t As New DataTable
            t.Columns.Add("Invoice")
            t.Rows.Add("INV1") : t.Rows.Add("INV2")
            Return t
        End Function
        Public Sub Run()
            RaiseEvent ProcessStart(Me, EventArgs.Empty)
            Dim first As New StepStartEventArgs(0, "Read file")
            RaiseEvent StepStart(Me, first)
            RaiseEvent StepProgress(Me, New StepProgressEventArgs(first, 5, 10))
            RaiseEvent StepEnd(Me, New StepEndEventArgs(0, True, False))
            RaiseEvent StepStart(Me, New StepStartEventArgs(1, "Post"))
            RaiseEvent StepError(Me, New StepErrorEventArgs(1, "Post failed", "Account 4000 is closed"))
            RaiseEvent StepEnd(Me, New StepEndEventArgs(1, False, False))
            RaiseEvent StepStart(Me, New StepStartEventArgs(2, "Archive"))
            RaiseEvent StepWarning(Me, New StepWarningEventArgs(2, "Archive folder nearly full", ""))
            RaiseEvent StepEnd(Me, New StepEndEventArgs(2, True, True))
            RaiseEvent ProcessEnd(Me, EventArgs.Empty)
        End Sub
    End Class

    ' The progress form runs its work when opened; the progress grid follows a job's steps and saves the text report.
    <Fact>
    Public Sub ProgressFormAndProgressGridWithReport()
        Using f As New ProgressForm
            AddHandler f.OnFormOpened, Sub(s, e)
                                           f.InitProgressBar(3)
                                           For i As Integer = 1 To 3
                                               f.IncrementProgress()
                                           Next
                                           e.ReturnedDialogResult = If(f.ProgressValue = 3, DialogResult.OK, DialogResult.Abort)
                                       End Sub
            Dim result As DialogResult
            Driving(Sub() result = f.ShowDialog(), ("ProgressForm", Sub(p) Raise(p, "OnActivated", EventArgs.Empty)))
            Assert.Equal(DialogResult.OK, result)
        End Using

        Dim job As New ImportJob, report As String = Path.Combine(_dir, "w4.txt")
        Using g As New ProgressGrid(job)
            job.Run()
            Assert.Equal({"3", "1", "1", "1"}, {"lblTotalCount", "lblSuccessCount", "lblErrorCount", "lblWarningCount"}.Select(Function(n) C(Of Label)(g, n).Text))
            Driving(Sub() C(Of IButtonControl)(g, "btnSaveReport").PerformClick(),
                    ("DialogForm", Sub(d)
                                       d.Controls.OfType(Of ComboBox).Where(Function(b) b.GetType() Is GetType(ComboBox)).OrderBy(Function(b) b.Top).First().Text = report
                                       d.Controls.OfType(Of System.Windows.Forms.Button).Single(Function(b) b.Text = "Save").PerformClick()
                                   End Sub))
            Dim shown As Integer
            Driving(Sub() C(Of IButtonControl)(g, "btnViewData").PerformClick(),
                    ("DataViewerForm", Sub(d)
                                           shown = C(Of XGridControl)(d, "xgrid").DataRows.Count
                                           d.Close()
                                       End Sub))
            Assert.Equal(2, shown)
        End Using
        Dim lines As String() = File.ReadAllLines(report)
        Assert.Equal({"Import", "Total:3", "Error:1", "Success:1", "Warning:1"}, {lines(0), lines(2), lines(3), lines(4), lines(5)})
        Assert.Equal({"Read file: 5 of 10", "Success", "", "Post failed", "Error", "Account 4000 is closed", "Archive folder nearly full", "Warning"}, {lines(7), lines(8), lines(9), lines(11), lines(12), lines(13), lines(15), lines(16)})
    End Sub

    Private Shared Function NewQueryBuilder() As QueryBuilder
        Dim q As New QueryBuilder
        q.QueryFields = New QueryFieldsCollection From {New QueryField("Name", "Customer", GetType(String)), New QueryField("Amount", "Amount", GetType(Decimal)),
                                                        New QueryField("Posted", "Posted", GetType(Date)), New QueryField("Paid", "Paid", GetType(Boolean)),
                                                        New QueryField("LoginName", "Login", GetType(String), True, "SELECT LoginName AS ItemText, LoginName AS ItemKey FROM SysLogin")}
        q.InitializeForm()
        q.Show()
        Return q
    End Function

    ' One criterion as a user enters it: field, operator, then each value typed and left with Tab.
    Private Shared Sub Criterion(ByVal q As QueryBuilder, ByVal field As Integer, ByVal op As String, ByVal ParamArray values() As String)
        C(Of ComboBox)(q, "cboFields").SelectedIndex = field
        Dim ops As ComboBox = C(Of ComboBox)(q, "cboOperator")
        ops.SelectedIndex = ops.FindStringExact(op)
        For i As Integer = 0 To values.Length - 1
            Dim box As ComboBox = C(Of ComboBox)(q, "cboValue" & (i + 1))
            box.Focus()
            box.Text = values(i)
            q.SelectNextControl(box, True, True, True, True)
        Next
    End Sub

    ' Criteria joined with AND and a sort give the WHERE and ORDER BY clauses.
    <Fact>
    Public Sub QueryBuilderGivesWhereAndOrderBy()
        Using q As QueryBuilder = NewQueryBuilder()
            Criterion(q, 0, "LIKE", "A%")
            C(Of IButtonControl)(q, "btnAND").PerformClick()
            Criterion(q, 1, "BETWEEN", "5", "10")
            C(Of ComboBox)(q, "cboOrderFields").SelectedIndex = 0
            C(Of ComboBox)(q, "cboSortType").SelectedIndex = 1
            Raise(C(Of ComboBox)(q, "cboSortType"), "OnValidated", EventArgs.Empty)
            C(Of IButtonControl)(q, "btnOK").PerformClick()
            Assert.Equal({"WHERE (Name LIKE 'A%') AND (Amount BETWEEN 5 AND 10)", "ORDER BY Name DESC", "(Customer LIKE A%) AND (Amount BETWEEN (5 AND 10))"}, {q.WhereClause, q.OrderClause, q.DisplayCriteria})
            Assert.True(q.HasFilter)
        End Using
    End Sub

    ' Values are written by type (text and value-item keys quoted, quotes doubled, dates as yyyy-MM-dd, booleans 1/0, numbers bare), each criterion keeps its own, a bad date is told and left out.
    <Fact>
    Public Sub QueryValuesAreWrittenByTypeAndKeptPerCriterion()
        Using q As QueryBuilder = NewQueryBuilder()
            Criterion(q, 0, "=", "O'Brien")
            C(Of IButtonControl)(q, "btnOR").PerformClick()
            Criterion(q, 2, ">", "2024-03-01")
            C(Of IButtonControl)(q, "btnAND").PerformClick()
            Criterion(q, 3, "=", "False")
            C(Of IButtonControl)(q, "btnAND").PerformClick()
            Criterion(q, 1, "BETWEEN", "1", "3")
            C(Of IButtonControl)(q, "btnAND").PerformClick()
            Criterion(q, 1, ">", "5")
            C(Of IButtonControl)(q, "btnAND").PerformClick()
            Criterion(q, 1, "<", "10")
            C(Of IButtonControl)(q, "btnAND").PerformClick()
            Criterion(q, 4, "=", "admin")
            Assert.Equal("WHERE (Name = 'O''Brien') OR (Posted > '2024-03-01') AND (Paid = 0) AND (Amount BETWEEN 1 AND 3) AND (Amount > 5) AND (Amount < 10) AND (LoginName = 'admin')", q.WhereClause)
            C(Of IButtonControl)(q, "btnAND").PerformClick()
            Assert.Equal({"String was not recognized as a valid DateTime."}, Driving(Sub() Criterion(q, 2, "BETWEEN", "2024-01-01", "2024-31-31")))
            Assert.EndsWith("(LoginName = 'admin')", q.WhereClause)
        End Using
    End Sub

    ' Clear drops the criteria; OK without any gives WHERE 1=1 and no filter.
    <Fact>
    Public Sub QueryWithoutCriteriaSelectsAll()
        Using q As QueryBuilder = NewQueryBuilder()
            Criterion(q, 0, "=", "Ann")
            C(Of IButtonControl)(q, "btnClear").PerformClick()
            C(Of IButtonControl)(q, "btnOK").PerformClick()
            Assert.Equal({"WHERE 1=1", "", "False"}, {q.WhereClause, q.OrderClause, q.HasFilter.ToString()})
        End Using
    End Sub

    ' A grid's columns hidden and shown, the sum row, Ctrl+F find, export to Excel XML and PDF.
    <Fact>
    Public Sub GridColumnsSumsFindAndExport()
        Dim t As New DataTable
        t.Columns.Add("Name") : t.Columns.Add("Town") : t.Columns.Add("Amount", GetType(Decimal))
        t.Rows.Add("Ann", "Leeds", 10.5D) : t.Rows.Add("Bob", "York", 2D) : t.Rows.Add("Cy", "Hull", 7.25D)
        Using f As New Form With {.Text = "Grid"}, grid As New XGridControl With {.Dock = DockStyle.Fill}
            f.Controls.Add(grid)
            grid.DataSource = t
            f.Show()
            grid.HideColumn("Town")
            grid.ShowColumn("Amount", 1, "Total")
            Assert.Equal({"Name", "Total"}, grid.Columns.Cast(Of Xceed.Grid.Column).Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex).Select(Function(c) c.Title))
            grid.SummaryRow = True
            Assert.Equal(19.75D, grid.FixedFooterRows.OfType(Of Xceed.Grid.SummaryRow).Single().Cells("Amount").Value)

            Raise(grid, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.F))
            Using find As FindForm = System.Windows.Forms.Application.OpenForms.OfType(Of FindForm).Single()
                C(Of ComboBox)(find, "cboColumns").SelectedItem = "Name"
                C(Of TextBox)(find, "txtFindWhat").Text = "bob"
                Raise(C(Of TextBox)(find, "txtFindWhat"), "OnValidating", New ComponentModel.CancelEventArgs())
                C(Of IButtonControl)(find, "btnFind").PerformClick()
                Assert.Same(grid.DataRows(1), grid.SelectedRows(0))
            End Using

            ' Each export is then handed to the desktop to open, which Mono refuses here (no file association).
            Assert.Throws(Of ComponentModel.Win32Exception)(Sub() grid.ExportToExcel(_dir))
            Assert.Throws(Of ComponentModel.Win32Exception)(Sub() grid.ExportToPdf(_dir))
            Dim xml As String = File.ReadAllText(Directory.GetFiles(_dir, "*.xml").Single())
            Assert.Contains("<Data ss:Type=""String"">Bob</Data>", xml)
            Assert.DoesNotContain("York", xml)
            Assert.StartsWith("%PDF", File.ReadAllText(Directory.GetFiles(_dir, "*.pdf").Single()))
        End Using
    End Sub

    ' The Log folder's Enable flag reaches the paths control: with it off a missing log folder passes, a missing import folder does not.
    <Fact>
    Public Sub PathsAreCheckedOnlyWhereEnabled()
        Using f As New ManagePathForm
            f.ImportPath = _dir : f.ExportPath = _dir : f.ReportPath = _dir : f.ArchivePath = _dir : f.OutputPath = _dir : f.ErrorPath = _dir
            f.LogPath = Path.Combine(_dir, "nolog")
            f.EnableLogPath = False
            f.Show()
            Assert.Empty(Driving(Sub() C(Of IButtonControl)(f, "btnOK").PerformClick()))
            Assert.Equal(DialogResult.OK, f.DialogResult)
        End Using
        Using f As New ManagePathForm
            f.ImportPath = Path.Combine(_dir, "missing")
            f.Show()
            Assert.Equal({String.Format("Folder {0} does not exist.", f.ImportPath)}, Driving(Sub() C(Of IButtonControl)(f, "btnOK").PerformClick()))
            Assert.True(f.Visible)
        End Using
    End Sub

    ' In the OK/Cancel layout OK stays 5 px left of Cancel when the panel is resized.
    <Fact>
    Public Sub OkStaysBesideCancelWhenThePanelIsResized()
        Using f As New Form, p As New ButtonPanel With {.LayoutType = ButtonPanelLayoutType.OkCancel}
            f.Controls.Add(p)
            f.Show()
            f.Width = 500
            f.Width = 700
            Assert.Equal(C(Of Control)(p, "btnCancel").Left - 5, C(Of Control)(p, "btnOk").Right)
        End Using
    End Sub

    ' A pickup-folder service sends through the folder, to each address of To and Cc.
    <Fact>
    Public Sub TestMailToPickupFolderKeepsAddresses()
        Using t As New MailServerTestForm
            t.InitializeForm(New MailService)
            t.Show()
            C(Of ComboBox)(t, "cboDelivery").SelectedIndex = 1
            C(Of Control)(t, "txtPickupLocation").Text = _dir
            C(Of Control)(t, "txtFrom").Text = "from@example.test"
            C(Of Control)(t, "txtTo").Text = "a@example.test; b@example.test"
            C(Of Control)(t, "txtCc").Text = "c@example.test"
            C(Of Control)(t, "txtSubject").Text = "Pickup"
            Assert.StartsWith("Message successfully created", Driving(Sub() C(Of IButtonControl)(t, "btnSend").PerformClick()).Single())
        End Using
        Dim mail As String = File.ReadAllText(Directory.GetFiles(_dir, "*.eml").Single())
        Assert.Contains("To: a@example.test, b@example.test", mail)
        Assert.Contains("Cc: c@example.test", mail)
    End Sub
End Class
