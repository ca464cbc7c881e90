' Main window that connects to a database, browses its objects in a tree and edits queries in
' tabs. InitializeForm must be called after construction: it disables the query toolbar buttons
' and wires the tab, key and context-menu handlers. A connect dialog that returns OK enables New
' Query and Open File. Tree menu items send a node's generated SQL to a new or the current tab
' through ScriptQuery. Each handler reports exceptions through HandleError, and most bracket their
' work with CursorBusy and CursorDefault.
Imports Obtaza
Namespace Global.IXREREX
Public Class MainForm
    Inherits Obtaza.Windows.Forms.BaseForm

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Sub InitializeForm()

        ' KeyPreview lets the form receive key presses before the focused child control, so
        ' MainForm_KeyUp sees F5 even while a query editor has focus.
        Me.KeyPreview = True

        ' Query commands start disabled; toolConnect_Click and
        ' queryTabControl1_SelectedPageChanged turn them on later.
        toolNewQuery.Enabled = False
        toolExecute.Enabled = False
        toolOpenFile.Enabled = False
        toolSave.Enabled = False
        toolSaveAll.Enabled = False

        dbObjectTreeView1.InitializeTree()

        queryTabControl1.InitializeControl()

        AddHandler queryTabControl1.SelectedPageChanged, AddressOf queryTabControl1_SelectedPageChanged
        AddHandler queryTabControl1.CloseButtonClick, AddressOf Me.queryTabControl1_CloseButtonClick

        AddHandler Me.KeyUp, AddressOf Me.MainForm_KeyUp

        AddHandler contextMenuStrip1.Opening, AddressOf contextMenuStrip1_Opening

    End Sub

#Region "Events"

    Private Sub contextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Try

            ' With no node selected the menu is cancelled and not shown; otherwise Copy is offered
            ' for every node type except the object root, the same guard
            ' copyToolStripMenuItem_Click applies.
            If dbObjectTreeView1.SelectedNode Is Nothing Then

                e.Cancel = True

            Else

                copyToolStripMenuItem.Enabled = Not (dbObjectTreeView1.SelectedNode.Type = Global.IXREREX.Controls.DBOjectTreeNodeTypeEnum.ObjectRoot)


            End If

        Catch ex As Exception

            HandleError(ex)

        End Try
    End Sub

    Private Sub MainForm_KeyUp(sender As Object, e As KeyEventArgs)

        Try

            ' F5 reuses the Execute toolbar handler; PerformClick raises Click only while
            ' toolExecute is enabled, so F5 does nothing until a tab exists.
            If e.KeyCode = Keys.F5 Then

                toolExecute.PerformClick()

            End If

        Catch ex As Exception

            HandleError(ex)

        End Try

    End Sub

    Private Sub queryTabControl1_CloseButtonClick(sender As Object, e As EventArgs)

        Try

            Me.CursorBusy()

            If queryTabControl1.SelectedTabPage Is Nothing Then Exit Sub

            ' A dirty tab is removed only after the user confirms; declining exits early, and
            ' Finally still restores the cursor.
            If queryTabControl1.SelectedTabPage.IsDirty Then

                If Not Obtaza.Windows.Forms.MyMessageBox.ConfirmCancel Then Exit Sub

            End If

            Me.queryTabControl1.TabPages.Remove(queryTabControl1.SelectedTabPage)

        Catch ex As Exception

            Me.HandleError(ex)

        Finally

            Me.CursorDefault()

        End Try

    End Sub

    Private Sub queryTabControl1_SelectedPageChanged(sender As Object, e As DevExpress.XtraTab.TabPageChangedEventArgs)
        Try
            ' Recomputed on every page change: the three buttons are enabled exactly when at least
            ' one tab remains.
            toolExecute.Enabled = (queryTabControl1.TabPages.Count > 0)
            toolSave.Enabled = toolExecute.Enabled
            toolSaveAll.Enabled = toolExecute.Enabled

        Catch ex As Exception

            HandleError(ex)

        End Try

    End Sub

    Private Sub toolConnect_Click(ByVal sender As Object, ByVal e As EventArgs)

        Try

            Me.CursorBusy()


            Dim frmConnect As New DBConnectForm
            frmConnect.InitializeForm()

            ' Only an OK result refreshes the tree and unlocks New Query and Open File; cancelling
            ' changes nothing.
            If frmConnect.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

                dbObjectTreeView1.RefreshTree()

                toolNewQuery.Enabled = True
                toolOpenFile.Enabled = True

            End If


        Catch ex As Exception

            HandleError(ex)

        Finally

            Me.CursorDefault()

        End Try

    End Sub

    Private Sub toolNewQuery_Click(ByVal sender As Object, ByVal e As EventArgs)

        Try

            Me.CursorBusy()

            queryTabControl1.AddQueryPage()

        Catch ex As Exception

            HandleError(ex)

        Finally

            Me.CursorDefault()

        End Try

    End Sub

    Private Sub toolExecute_Click(ByVal sender As Object, ByVal e As EventArgs)

        Try

            Me.CursorBusy()

            queryTabControl1.SelectedTabPage.ExecuteQuery()

        Catch ex As Exception

            HandleError(ex)

        Finally

            Me.CursorDefault()

        End Try

    End Sub

    Private Sub toolOpenFile_Click(ByVal sender As Object, ByVal e As EventArgs)

        Try

            Me.CursorBusy()

            Dim openDia As New OpenFileDialog
            openDia.Filter = "SQL Files (*.sql)|*.sql|All Files (*.*)|*.*"

            ' .sql files are listed first, with All Files as a fallback; a cancelled dialog opens
            ' nothing.
            If openDia.ShowDialog = System.Windows.Forms.DialogResult.OK Then

                queryTabControl1.OpenQueryPage(openDia.FileName)

            End If

        Catch ex As Exception

            HandleError(ex)

        Finally

            Me.CursorDefault()

        End Try

    End Sub

    Private Sub copyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)

        Try

            Me.CursorBusy()

            If dbObjectTreeView1.SelectedNode Is Nothing Then Exit Sub

            If dbObjectTreeView1.SelectedNode.Type = Global.IXREREX.Controls.DBOjectTreeNodeTypeEnum.ObjectRoot Then Exit Sub

            ' The clipboard is cleared and then set to the selected node's display text.
            System.Windows.Forms.Clipboard.Clear()
            System.Windows.Forms.Clipboard.SetText(dbObjectTreeView1.SelectedNode.Text)


        Catch ex As Exception

            HandleError(ex)

        Finally

            Me.CursorDefault()

        End Try
    End Sub

    Private Sub mnuShowAllRecords_Click(sender As Object, e As EventArgs)

        ' Every record of the table; a field node shows those of its table.
        Dim node As Global.IXREREX.Controls.DBObjectTreeNode = dbObjectTreeView1.SelectedNode
        ' Swapping in the parent makes ScriptSelect come from the table; the script then opens in
        ' a new tab and runs immediately.
        If node.Type = Global.IXREREX.Controls.DBOjectTreeNodeTypeEnum.Field Then node = CType(node.Parent, Global.IXREREX.Controls.DBObjectTreeNode)
        ScriptQuery(node.ScriptSelect, True, True)

    End Sub

    Private Sub mnuSelectTop1000Current_Click(sender As Object, e As EventArgs)


        ' Current-tab variants append the text without running it, while the New variant opens a
        ' tab and executes.
        ScriptQuery(dbObjectTreeView1.SelectedNode.SelectTop1000, False, False)

    End Sub

    Private Sub mnuSelectTop1000New_Click(sender As Object, e As EventArgs)

        ScriptQuery(dbObjectTreeView1.SelectedNode.SelectTop1000, True, True)

    End Sub

    Private Sub mnuScriptSelectCurrent_Click(sender As Object, e As EventArgs)

        ScriptQuery(dbObjectTreeView1.SelectedNode.ScriptSelect, False, False)

    End Sub

    Private Sub mnuScriptSelectNew_Click(sender As Object, e As EventArgs)
        ScriptQuery(dbObjectTreeView1.SelectedNode.ScriptSelect, True, False)

    End Sub

    Private Sub scriptInsertCurrent_Click(sender As Object, e As EventArgs)
        ScriptQuery(dbObjectTreeView1.SelectedNode.ScriptInsert, False, False)

    End Sub

    Private Sub scriptInsertNew_Click(sender As Object, e As EventArgs)
        ScriptQuery(dbObjectTreeView1.SelectedNode.ScriptInsert, True, False)
    End Sub

    Private Sub scriptUpdateCurrent_Click(sender As Object, e As EventArgs)
        ScriptQuery(dbObjectTreeView1.SelectedNode.ScriptUpdate, False, False)
    End Sub

    Private Sub scriptUpdateNew_Click(sender As Object, e As EventArgs)
        ScriptQuery(dbObjectTreeView1.SelectedNode.ScriptUpdate, True, False)
    End Sub

    ''' <summary>
    ''' Null or empty SQL is ignored. A new tab is used when newQuery is True or no tab is selected,
    ''' so a Current request with no tabs still opens a page. Appending to an existing page never
    ''' executes, so the execute flag matters only on the new-page path. Example: (sql, False, True)
    ''' with no selected tab calls AddQueryPage(sql, True).
    ''' </summary>
    Private Sub ScriptQuery(ByVal sql As String, ByVal newQuery As Boolean, ByVal execute As Boolean)
        Try

            Me.CursorBusy()

            If String.IsNullOrEmpty(sql) Then Exit Sub


            If newQuery OrElse queryTabControl1.SelectedTabPage Is Nothing Then
                queryTabControl1.AddQueryPage(sql, execute)
            Else
                queryTabControl1.SelectedTabPage.AppendQuery(sql)
            End If

        Catch ex As Exception

            HandleError(ex)

        Finally

            Me.CursorDefault()

        End Try
    End Sub

    Private Sub toolSave_Click(ByVal sender As Object, ByVal e As EventArgs)

        Try

            Me.CursorBusy()

            queryTabControl1.SaveCurrent()

        Catch ex As Exception

            HandleError(ex)

        Finally

            Me.CursorDefault()

        End Try

    End Sub

    Private Sub toolSaveAll_Click(ByVal sender As Object, ByVal e As EventArgs)

        Try

            Me.CursorBusy()

            ' Save and Save All are enabled only while tabs exist, as set in the page-changed
            ' handler.
            queryTabControl1.SaveAll()

        Catch ex As Exception

            HandleError(ex)

        Finally

            Me.CursorDefault()

        End Try

   End Sub

#End Region

End Class
End Namespace
