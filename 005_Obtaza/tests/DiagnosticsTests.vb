Imports System.IO
Imports System.Reflection
Imports Obtaza.Data.Core
Imports Obtaza.Diagnostics
Imports Xunit

' The event log, its viewer screens and the log writers against the SQL Server stand-in; the screens run under xvfb-run.
Public Class DiagnosticsTests
    Implements IClassFixture(Of SqlServerStandIn)
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))

    Public Sub New(ByVal standIn As SqlServerStandIn)
        Diagnostics.Application.DataServer = New ServerConnection With {.ConnectionString = standIn.ConnectionString}
        Directory.CreateDirectory(_dir)
    End Sub

    Private Shared Function Today() As SysEventEntries
        Dim events As New SysEventEntries
        events.LoadEvents(Date.Today)
        Return events
    End Function

    ' An event logged is found again under its date and by a search on its fields; a captured screen is kept.
    <Fact>
    Public Sub EventIsFoundByDateAndBySearch()
        EventManager.CreateErrorEvent("Ledger", "Posting", "bob", "It failed", "Stack")
        Dim dates As DataTable = New SysEventEntries().GetEventDates()
        Assert.Contains(dates.Rows.Cast(Of DataRow), Function(r) CDate(r("EventDates")) = Date.Today)
        Dim e As SysEventEntry = Today().Single(Function(x) x.Source = "Ledger")
        Assert.Equal({"Error", "Posting", "bob", "It failed", "Stack", My.Computer.Name},
                     {e.EventType, e.ProcessName, e.UserName, e.Description, e.TechnicalInfo, e.ComputerName})
        Dim found As DataTable = New SysEventEntries().SearchEvents("(Source='Ledger' AND UserName='bob') AND (EventType ='Error')")
        Assert.Equal(e.SysEventID, CInt(found.Rows.Cast(Of DataRow).Single()("SysEventID")))
        Dim shot As SysEventEntry = EventManager.NewEvent
        With shot
            .EventType = EventEntryType.Warning : .Source = "Ledger screen" : .UserName = "bob" : .Description = "Shot"
            .EventDate = Date.Now : .ScreenState = New Byte() {255, 216, 1}
        End With
        EventManager.CreateEvent(shot)
        Assert.Equal(New Byte() {255, 216, 1}, Today().Single(Function(x) x.Source = "Ledger screen").ScreenState)
    End Sub

    ' Search form: quotes are doubled, fields joined with AND, the ticked types with OR; the clause finds only those.
    <Fact>
    Public Sub SearchClauseDoublesQuotesAndKeepsTheTickedTypes()
        EventManager.CreateWarning("O'Brien", "p", "ann", "w", "", "", "", "")
        EventManager.CreateInfoEvent("O'Brien", "p", "ann", "i", "", "", "", "")
        EventManager.CreateErrorEvent("O'Brien", "p", "ann", "e")
        Using f As New EventViewerSearchForm
            f.Show()
            Dim c = Function(n As String) f.Controls.Find(n, True)(0)
            DirectCast(c("chkSource"), CheckBox).Checked = True
            c("txtSourceValue").Text = "O'Brien"
            DirectCast(c("chkUser"), CheckBox).Checked = True
            c("txtUserValue").Text = "ann"
            DirectCast(c("chkInformation"), CheckBox).Checked = False
            DirectCast(c("btnOk"), Button).PerformClick()
            Assert.Equal("(Source='O''Brien'AND UserName='ann' ) AND (EventType ='Error' OR EventType ='Warning' )", f.SearchClause)
            Dim found As DataTable = New SysEventEntries().SearchEvents(f.SearchClause)
            Assert.Equal({"Error", "Warning"}, found.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("EventType"))).OrderBy(Function(t) t))
        End Using
    End Sub

    ' The viewer lists the dates and shows the first date's events; the detail form steps through them.
    <Fact>
    Public Sub ViewerShowsTheDayAndDetailStepsThroughIt()
        EventManager.CreateInfoEvent("Import", "p", "ann", "one", "", "", "", "")
        EventManager.CreateInfoEvent("Import", "p", "ann", "two", "", "", "", "")
        Using f As New EventViewerForm
            f.Show()
            Dim tree As TreeView = DirectCast(f.Controls.Find("treeview", True)(0), TreeView)
            Assert.Equal(Date.Today, CDate(tree.Nodes(0).Nodes(0).Name))
            Dim grid As Xceed.Grid.GridControl = DirectCast(f.Controls.Find("xgrid", True)(0), Xceed.Grid.GridControl)
            Assert.Equal(Today().Count, grid.DataRows.Count)
        End Using
        Using d As New ViewEventDetailForm
            Dim events As SysEventEntries = Today()
            d.InitializeForm(events)
            d.Show()
            Dim text As Control = d.Controls.Find("txtDescription", True)(0)
            DirectCast(d.Controls.Find("btnNext", True)(0), IButtonControl).PerformClick()
            Assert.Equal(events(1).Description, text.Text)
            DirectCast(d.Controls.Find("btnPrevious", True)(0), IButtonControl).PerformClick()
            Assert.Equal(events(0).Description, text.Text)
        End Using
    End Sub

    ' "Report this event" mails an event reported before once more, and a search result with its screen attached.
    <Fact>
    Public Sub ReportsAreMailedAgainAndFromASearch()
        EventManager.CreateErrorEvent("Till", "p", "sue", "No screen")
        Dim shot As SysEventEntry = EventManager.NewEvent
        With shot
            .EventType = EventEntryType.Error : .Source = "Till screen" : .UserName = "sue" : .Description = "Shot"
            .EventDate = Date.Now : .ScreenState = New Byte() {255, 216, 1}
        End With
        EventManager.CreateEvent(shot)
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
        Dim texts As New List(Of String), received As String
        Using sink As Process = DialogTests.StartSink(2526), f As New EventViewerForm ' the port of the tests' App.config
            Try
                f.Show()
                Dim report As Action = Sub() texts.AddRange(DialogTests.Driving(Sub() f.GetType().GetMethod("lnkEmail_LinkClicked", flags).Invoke(f, {Nothing, Nothing})))
                Dim rows As BindingSource = CType(f.GetType().GetProperty("BindingSource1", flags).GetValue(f), BindingSource)
                rows.Position = rows.List.Cast(Of SysEventEntry).ToList().FindIndex(Function(x) x.Description = "No screen")
                report() : report()
                DialogTests.Driving(Sub() CType(f.GetType().GetProperty("toolSearch", flags).GetValue(f), ToolStripItem).PerformClick(),
                                    ("EventViewerSearchForm", Sub(s)
                                                                  CType(s.Controls.Find("chkSource", True)(0), CheckBox).Checked = True
                                                                  s.Controls.Find("txtSourceValue", True)(0).Text = "Till screen"
                                                                  CType(s.Controls.Find("btnOk", True)(0), Button).PerformClick()
                                                              End Sub))
                report()
            Finally
                sink.Kill()
            End Try
            received = sink.StandardOutput.ReadToEnd()
        End Using
        Assert.Equal(Enumerable.Repeat("Event was reported to support", 3), texts)
        Assert.Equal(4, received.Split({"Subject: Obtaza event report"}, StringSplitOptions.None).Length)
        Assert.Equal(2, received.Split({"Content-Type: multipart/mixed"}, StringSplitOptions.None).Length) ' only the screen is attached
    End Sub

    ' A log written as XML, as text and as CSV, read back.
    <Fact>
    Public Sub LogsAreWrittenAsXmlTextAndCsv()
        Dim info As New ApplicationServices.AssemblyInfo(GetType(EventManager).Assembly)
        Dim xml As New XmlLogWriter
        xml.Initialize("Import", info)
        xml.WriteEntry("Row {0} failed", "7", EventLogEntryType.Error)
        xml.Close("Done")
        Dim doc As XDocument = XDocument.Load(xml.Save(_dir, "run", True))
        Dim entry As XElement = doc.Descendants("Entry").Single()
        Assert.Equal({"Error", "Row 7 failed", "Done", "Import"}, {entry.@type, entry.Value, doc.Descendants("ProcessInfo").Single().@status, doc.Descendants("Title").Single().Value})
        Assert.True(xml.HasErrorEntry)

        Dim text As ILogger = New LogFileWriter
        text.Initialize("Import", GetType(EventManager).Assembly)
        text.WriteEntry("Row {0} failed", "7", EventLogEntryType.Warning)
        Dim lines As String() = File.ReadAllLines(text.Save(_dir, "run", True))
        Assert.Contains("Import", lines)
        Assert.Contains("WARNING   : Row 7 failed", lines)

        Dim csv As New CsvFileWriter
        csv.WriteValue("a")
        csv.WriteValue("b", True)
        csv.WriteValue("c, ""d""", True)
        csv.Close(Path.Combine(_dir, "run.csv"))
        Assert.Equal("a,b" & vbCrLf & """c, """"d""""""" & vbCrLf, File.ReadAllText(Path.Combine(_dir, "run.csv")))
    End Sub
End Class
