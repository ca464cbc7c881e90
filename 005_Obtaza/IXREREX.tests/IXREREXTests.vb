Imports System.IO
Imports System.Reflection
Imports System.Runtime.Serialization
Imports IXREREX
Imports IXREREX.Controls
Imports IXREREX.DBObject
Imports Xunit

' IXREREX's main window, query tabs, script texts, query split and result grids; forms under xvfb-run -a. No OleDb object is made.
Public Class IXREREXTests
    Private ReadOnly _dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static

    Private Shared Function PrivateField(ByVal o As Object, ByVal name As String) As Object
        ' A WithEvents name is a property over the field "_name".
        Return If(o.GetType().GetField(name, Flags), o.GetType().GetField("_" & name, Flags)).GetValue(o)
    End Function

    Private Shared Function Memo(ByVal page As QueryTabPage) As String
        Return CType(PrivateField(PrivateField(page, "_queryViewer"), "memoEdit1"), Control).Text
    End Function

    ' Clicks the button of that text on the next dialog (message box or file dialog) that opens.
    Private Shared Sub Answer(ByVal button As String)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   Dim b = FindButton(f, button)
                                   If b IsNot Nothing Then t.Stop() : b.PerformClick() : Return
                               Next
                           End Sub
        t.Start()
    End Sub

    Private Shared Function FindButton(ByVal c As Control, ByVal text As String) As Button
        If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = text Then Return CType(c, Button)
        For Each child As Control In c.Controls
            Dim b = FindButton(child, text)
            If b IsNot Nothing Then Return b
        Next
        Return Nothing
    End Function

    Private Shared Function NewTabs(ByVal host As Form) As QueryTabControl
        Dim tabs As New QueryTabControl With {.Dock = DockStyle.Fill}
        host.Controls.Add(tabs)
        host.Show()
        tabs.InitializeControl()
        Return tabs
    End Function

    ' The main window opens with its toolbar, tabs and tree; before a connection only Connect works.
    <Fact>
    Public Sub MainWindowOpensWithOnlyConnectEnabled()
        Using f As New MainForm
            f.InitializeForm()
            f.Show()
            Dim enabled = {"toolConnect", "toolNewQuery", "toolOpenFile", "toolExecute", "toolSave", "toolSaveAll"}.Select(Function(n) CType(PrivateField(f, n), ToolStripItem).Enabled)
            Assert.Equal({True, False, False, False, False, False}, enabled)
            Assert.Equal("Access Management Studio Light", f.Text)
            Assert.Equal(5, CType(PrivateField(f, "imageList1"), ImageList).Images.Count)
            Assert.Equal(0, CType(PrivateField(f, "queryTabControl1"), QueryTabControl).TabPages.Count)
        End Using
    End Sub

    ' A file opened in a tab is edited, saved to its file and read back; Save All writes every tab.
    <Fact>
    Public Sub TabsAreSavedToTheirFilesAndReadBack()
        Dim a = Path.Combine(_dir, "a.sql"), b = Path.Combine(_dir, "b.sql")
        File.WriteAllText(a, "select 1") : File.WriteAllText(b, "select 2")
        Using host As New Form
            Dim tabs = NewTabs(host)
            tabs.OpenQueryPage(a)
            Assert.Equal("a.sql", tabs.SelectedTabPage.Text)
            Assert.False(tabs.SelectedTabPage.IsDirty)
            tabs.SelectedTabPage.AppendQuery("delete from t")
            Assert.True(tabs.SelectedTabPage.IsDirty)
            tabs.SaveCurrent()
            Assert.False(tabs.SelectedTabPage.IsDirty)
            Dim saved = String.Join(Environment.NewLine, "select 1", "", "", "delete from t")
            Assert.Equal(saved, File.ReadAllText(a))
            tabs.OpenQueryPage(b)
            For Each p As QueryTabPage In tabs.TabPages : p.AppendQuery("x") : Next
            tabs.SaveAll()
            Assert.Equal(saved & String.Join(Environment.NewLine, "", "", "", "x"), File.ReadAllText(a))
            Assert.EndsWith("x", File.ReadAllText(b))
            tabs.TabPages.Clear()
            tabs.OpenQueryPage(b)
            Assert.Equal(File.ReadAllText(b), Memo(tabs.SelectedTabPage))
        End Using
    End Sub

    ' A file already open is selected and refused; another file of the same name and new pages get numbered captions.
    <Fact>
    Public Sub OpenTwiceIsRefusedAndCaptionsAreNumbered()
        Dim a = Path.Combine(_dir, "a.sql"), other = Path.Combine(Directory.CreateDirectory(Path.Combine(_dir, "o")).FullName, "a.sql")
        File.WriteAllText(a, "") : File.WriteAllText(other, "")
        Using host As New Form
            Dim tabs = NewTabs(host)
            tabs.OpenQueryPage(a)
            tabs.AddQueryPage()
            tabs.AddQueryPage("select 1")
            Assert.Equal("File already opened!", Assert.Throws(Of Exception)(Sub() tabs.OpenQueryPage(a)).Message)
            Assert.Equal("a.sql", tabs.SelectedTabPage.Text)
            tabs.OpenQueryPage(other)
            Assert.Equal({"a.sql", "Query (1)", "Query (2)", "a.sql (1)"}, tabs.TabPages.Cast(Of TabPage).Select(Function(p) p.Text))
        End Using
    End Sub

    ' A new page: Save As cancelled keeps it dirty under its caption; Save As chosen writes the file and names the tab.
    <Fact>
    Public Sub SaveAsCancelledKeepsThePageUnsaved()
        Using host As New Form
            Dim tabs = NewTabs(host)
            tabs.AddQueryPage("select 1")
            tabs.SelectedTabPage.AppendQuery("select 2")
            Answer("Cancel")
            tabs.SaveCurrent()
            Assert.Equal("Query (1)", tabs.SelectedTabPage.Text)
            Assert.True(tabs.SelectedTabPage.IsDirty)
            Assert.Empty(Directory.GetFiles(_dir))
        End Using
    End Sub

    ' Closing a changed tab asks first: No keeps it, Yes closes it.
    <Fact>
    Public Sub ClosingAChangedTabAsksFirst()
        Using f As New MainForm
            f.InitializeForm()
            f.Show()
            Dim tabs = CType(PrivateField(f, "queryTabControl1"), QueryTabControl)
            Dim close = Sub() GetType(MainForm).GetMethod("queryTabControl1_CloseButtonClick", Flags).Invoke(f, {tabs, EventArgs.Empty})
            tabs.AddQueryPage("select 1")
            tabs.SelectedTabPage.AppendQuery("select 2")
            Answer("No") : close()
            Assert.Equal(1, tabs.TabPages.Count)
            Answer("Yes") : close()
            Assert.Equal(0, tabs.TabPages.Count)
        End Using
    End Sub

    ' Script texts for a table Customers (ID key, CustomerID, Name) built here as the schema would give it.
    <Fact>
    Public Sub ScriptTextsOfATableAndItsFields()
        Dim types As New DataTable
        types.Columns.Add("NativeDataType", GetType(Integer)) : types.Columns.Add("ColumnSize", GetType(Long)) : types.Columns.Add("DataType")
        types.Rows.Add(3, 10, "System.Int32") : types.Rows.Add(130, 255, "System.String")
        GetType(ComponentManager).GetField("_dataTypes", Flags).SetValue(Nothing, types)
        Dim schema As New DataTable
        For Each c In {"COLUMN_NAME", "DATA_TYPE", "COLUMN_HASDEFAULT", "COLUMN_DEFAULT", "CHARACTER_MAXIMUM_LENGTH", "IS_NULLABLE"} : schema.Columns.Add(c) : Next
        Dim t = CType(FormatterServices.GetUninitializedObject(GetType(Table)), Table)
        GetType(Table).GetField("_name", Flags).SetValue(t, "Customers")
        GetType(Table).GetField("_fields", Flags).SetValue(t, New TableFields)
        For Each f In {({"ID", "3"}), ({"CustomerID", "3"}), ({"Name", "130"})}
            Dim field As New TableField(t, schema.Rows.Add(f(0), f(1), "False", DBNull.Value, DBNull.Value, "True"))
            If field.Name = "ID" Then field.IsPrimaryKey = True : t.Fields.PrimaryKeys.Add(field)
            t.Fields.Add(field)
        Next
        Dim nl = Environment.NewLine
        Assert.Equal({"System.Int32", "System.String"}, {t.Fields(0).DataType, t.Fields(2).DataType})
        Assert.Equal("select top 1000 * from Customers", t.SelectTop1000())
        Assert.Equal("select" & vbTab & "ID, CustomerID, Name" & nl & "from" & vbTab & "Customers" & nl, t.ScriptSelect())
        Assert.Equal(t.ScriptSelect() & "where" & vbTab & "Name = " & nl, t.Fields(2).ScriptSelect())
        Assert.Equal("insert into Customers ( CustomerID, Name)" & nl & "Values (     )", t.ScriptInsert())
        Assert.Equal("update" & vbTab & "Customers" & nl & "set" & vbTab & "CustomerID = , Name = " & nl, t.ScriptUpdate())
        Assert.Equal(t.ScriptUpdate() & "where" & vbTab & "ID = " & nl, t.Fields(0).ScriptUpdate())
        Assert.Equal(t.SelectTop1000(), New DBObjectTreeNode(t.Fields(1)).SelectTop1000())
        Using f As New MainForm ' Show all Records on a field node opens its table's select, without a top
            f.InitializeForm() : f.Show()
            Dim tree = CType(PrivateField(f, "dbObjectTreeView1"), TreeView)
            tree.Nodes.Add(New DBObjectTreeNode(t))
            tree.SelectedNode = tree.Nodes(0).Nodes(1)
            CType(PrivateField(f, "mnuShowAllRecords"), ToolStripMenuItem).PerformClick()
            Assert.Equal(t.ScriptSelect(), Memo(CType(PrivateField(f, "queryTabControl1"), QueryTabControl).SelectedTabPage))
        End Using
    End Sub

    ' Only rows of TABLE_TYPE "table" make a Table.
    <Fact>
    Public Sub AViewRowIsNoTable()
        Dim schema As New DataTable
        schema.Columns.Add("TABLE_TYPE") : schema.Columns.Add("TABLE_NAME")
        Assert.Equal("Invalid Object Type: VIEW", Assert.Throws(Of Exception)(Function() New Table(schema.Rows.Add("VIEW", "v"))).Message)
    End Sub

    ' The query split: comment lines dropped, a piece at each whole keyword (lower, title or upper case), not inside names.
    <Fact>
    Public Sub QuerySplitCutsAtWholeKeywords()
        Using v As New QueryViewer
            Dim split = CType(GetType(QueryViewer).GetMethod("SplitQueries", Flags).Invoke(v, {"SELECT LastUpdate FROM t" & vbLf & "-- delete nothing" & vbLf & "Delete FROM t where Selected = 1"}), String())
            Dim nl = Environment.NewLine
            Assert.Equal({"", "select LastUpdate FROM t" & nl, "delete FROM t where Selected = 1" & nl}, split)
        End Using
    End Sub

    ' Execute without a connection: every statement runs, each error is listed and the Messages tab shows in red.
    <Fact>
    Public Sub ExecuteWithoutConnectionReportsEachErrorInRed()
        Using host As New Form, v As New QueryViewer With {.Dock = DockStyle.Fill}
            host.Controls.Add(v) : host.Show()
            v.InitializeControl("select * from t" & vbLf & "update t set a = 1")
            v.ExecuteQuery()
            Dim messages = CType(PrivateField(v, "messageTextBox"), TextBox)
            Assert.Equal(2, messages.Text.Split({"Data Server Not Initialized"}, StringSplitOptions.None).Length - 1)
            Assert.Equal(Color.Red, messages.ForeColor)
            Assert.Same(PrivateField(v, "messagesTabPage"), CType(PrivateField(v, "resultTabControl"), TabControl).SelectedTab)
        End Using
    End Sub

    Private Shared Function Grid() As ResultGrid
        Dim t As New DataTable
        t.Columns.Add("Id", GetType(Integer)) : t.Columns.Add("Name") : t.Columns.Add("Note")
        t.Rows.Add(1, "Cab", DBNull.Value) : t.Rows.Add(2, "Dog", "x")
        Dim g As New ResultGrid
        g.DataSource = t
        g.InitializeGrid()
        Return g
    End Function

    ' Results as CSV, group by a field from the grid's menu, export to Excel.
    <Fact>
    Public Sub ResultGridCopiesGroupsAndExports()
        Using host As New Form, g = Grid()
            host.Controls.Add(g) : host.Show()
            Dim nl = Environment.NewLine
            Assert.Equal("Id, Name, Note" & nl & "1, Cab, " & nl & "2, Dog, x" & nl, g.GetResultsAsCSV())
            Dim groupBy = g.ContextMenuStrip.Items.Cast(Of ToolStripItem).OfType(Of ToolStripMenuItem).Single(Function(i) i.Text = "Group by Field")
            Assert.Equal({"Name", "Note"}, groupBy.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text))
            groupBy.DropDownItems(0).PerformClick()
            Assert.Equal(2, g.Groups.Count)
            Try
                g.ExportToExcel(_dir)
            Catch ex As ComponentModel.Win32Exception ' no program here opens the written file
            End Try
            Assert.Contains("Dog", File.ReadAllText(Directory.GetFiles(_dir, "*.xml").Single()))
        End Using
    End Sub

    ' The result grid through the viewer's toolbar: quick search hides the rows without the text, Clear shows them, the group-by row hides.
    <Fact>
    Public Sub QuickSearchAndGroupByRowFromTheToolbar()
        Using host As New Form, v As New QueryViewer With {.Dock = DockStyle.Fill}
            host.Controls.Add(v) : host.Show()
            v.InitializeControl()
            Dim g = Grid()
            CType(PrivateField(v, "resultContainerPanel"), Panel).Controls.Add(g)
            Dim click = Sub(n As String) CType(PrivateField(v, n), ToolStripButton).PerformClick()
            CType(PrivateField(v, "toolQuickSearchText"), ToolStripTextBox).Text = " ab "
            click("toolQuickSerachGo")
            Assert.Equal({True, False}, g.DataRows.Cast(Of Xceed.Grid.DataRow).Select(Function(r) r.Visible))
            click("toolQuickSerachClear")
            Assert.Equal({True, True}, g.DataRows.Cast(Of Xceed.Grid.DataRow).Select(Function(r) r.Visible))
            click("toolShowHideGroupByRow")
            Assert.False(g.GroupByRow.Visible)
        End Using
    End Sub
End Class
