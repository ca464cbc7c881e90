' A SQL editor control: it keeps the loaded or saved text as a baseline for IsDirty and runs
' either the whole script or only the selection. Each SELECT result appears as its own grid,
' stacked in a panel, and other output goes to a messages tab. ExecuteQuery removes comment lines
' and splits the text at each select/insert/update/delete keyword. It then routes each piece to
' the data-table path or the row-count path and collects messages and errors. The toolbar handlers
' act either on every grid in the panel or on the focused one. InitializeControl or OpenFile
' should run first, since IsDirty trims _originalQuery.
Imports Obtaza
Imports System.Text
Imports System.Data.OleDb

Namespace Global.IXREREX.Controls
Public Class QueryViewer

#Region " Members "
    ''' <summary>
    ''' Baseline text for IsDirty. InitializeControl, OpenFile and a completed SaveFile set it.
    ''' </summary>
    Private _originalQuery As String
    ''' <summary>
    ''' Stays Nothing until OpenFile or a completed Save As, and SaveFile uses it to choose between
    ''' overwriting the file and showing the dialog.
    ''' </summary>
    Private _filePath As String
#End Region

#Region " Properties "
    Public ReadOnly Property FilePath() As String
        Get
            Return _filePath
        End Get
    End Property

    Public ReadOnly Property IsDirty() As Boolean
        Get
            ' Both sides are trimmed, so added or removed whitespace at the ends does not count as
            ' an edit.
            Return _originalQuery.Trim() <> Me.memoEdit1.Text.Trim
        End Get
    End Property
#End Region

#Region " Methods "
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub InitializeControl()
        InitializeControl(String.Empty)
    End Sub




    Public Sub InitializeControl(ByVal sql As String)
        _originalQuery = sql
        Me.memoEdit1.Text = sql

        resultContainerPanel.Height = Me.resultTabPage.Height
        AddHandler toolQuickSearchText.KeyDown, AddressOf toolQuickSearchText_KeyDown
    End Sub

    Private Sub toolQuickSearchText_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Pressing Enter in the quick-search box runs the same search as the Go button.
        If e.KeyCode = Keys.Enter Then
            toolQuickSerachGo.PerformClick()
        End If

    End Sub

    Public Sub OpenFile(ByVal filePath As String)
        _originalQuery = System.IO.File.ReadAllText(filePath)
        Me.memoEdit1.Text = _originalQuery
        _filePath = filePath
    End Sub

    Public Sub AppendQuery(ByVal sql As String)
        ' Puts three newlines between the old text and the new query, which leaves two blank
        ' lines. The baseline is unchanged, so the editor now counts as dirty.
        Me.memoEdit1.Text = String.Format("{0}{1}{1}{1}{2}", Me.memoEdit1.Text, Environment.NewLine, sql)
    End Sub

    Public Sub ExecuteQuery()
        Try
            CursorBusy()

            Dim sqlText As String = String.Empty
            ' Any selection takes priority, and only the selected text is run.
            If Me.memoEdit1.SelectionLength = 0 Then
                sqlText = Me.memoEdit1.Text()
            Else
                sqlText = Me.memoEdit1.SelectedText()
            End If

            ' Whitespace-only input returns before anything is cleared, so earlier grids and
            ' messages stay visible. The Finally block still restores the cursor.
            If String.IsNullOrEmpty(sqlText.Trim()) Then
                Return
            End If


            ExecuteMultyQuery(sqlText)

            ' Reached even when some statements failed, because ExecuteMultyQuery catches
            ' statement errors itself.
            Me.toolQuickSearchText.Clear()
        Catch ex As Exception
            HandleError(ex)
        Finally
            CursorDefault()
        End Try
    End Sub

    Private Sub ExecuteMultyQuery(ByVal text As String)
        ' Each run starts from an empty result panel and message box.
        Me.resultContainerPanel.Controls.Clear()
        Me.messageTextBox.Clear()

        ' If no non-empty statement runs, this stays False and the messages tab is shown.
        _isLastQueryASelectQuery = False

        Dim sqlQueries() As String = SplitQueries(text)

        Dim isError As Boolean = False

        For Each sql As String In sqlQueries
            If Not String.IsNullOrEmpty(sql.Trim()) Then
                ' A failing statement does not stop later ones, and every statement appends its
                ' own message.
                If Not ExecuteQuery(sql) Then
                    isError = True
                End If
            End If
        Next sql

        If isError Then
            Me.messageTextBox.ForeColor = Color.Red
            Me.resultTabControl.SelectedTabPage = Me.messagesTabPage
        Else
            Me.messageTextBox.ForeColor = Color.Black

            ' Show result tab if the last query was a select query
            Me.resultTabControl.SelectedTabPage = Me.resultTabPage
            ' Only the final statement decides the tab. For example, an error-free "select …"
            ' followed by "update …" ends on Messages even though a grid was produced.
            If Not _isLastQueryASelectQuery Then
                Me.resultTabControl.SelectedTabPage = Me.messagesTabPage
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each statement overwrites this flag, so after the loop it reflects the last non-empty
    ''' statement.
    ''' </summary>
    Dim _isLastQueryASelectQuery As Boolean

    ' execute single query
    Private Function ExecuteQuery(ByVal text As String) As Boolean
        ' SplitQueries puts the keyword at the start of each piece, so checking the leading word
        ' is enough. Text that does not start with "select" takes the non-select path.
        If text.Trim().ToLower().StartsWith("select") Then
            _isLastQueryASelectQuery = True
            Return ExecuteSelecteQuery(text)
        Else
            _isLastQueryASelectQuery = False
            Return ExecuteNonSelectQuery(text)
        End If
    End Function

    ' execute non select query execution for Insert/Update/Delete 
    Private Function ExecuteNonSelectQuery(ByVal text As String) As Boolean
        Try
            Dim messageFormat As String = "({0} row(s) affected) - (Insert / Update / Delete){1}"


            ' The message reports this returned count. An exception becomes the message instead,
            ' and the method returns False.
            Dim rowsAffected As Integer = ComponentManager.ExecuteQuery(text)
            Dim message As String = String.Format(messageFormat, rowsAffected.ToString(), Environment.NewLine)

            AppendQueryMessage(message)
            Return True
        Catch ex As Exception
            AppendQueryMessage(ex.Message)
            Return False
        End Try
    End Function

    ' execute select query. 
    Private Function ExecuteSelecteQuery(ByVal text As String) As Boolean
        Try
            Dim dt As DataTable = ComponentManager.ExecuteQueryAndReturnDataTable(text)

            Dim grid As New ResultGrid()
            ' Bound first: InitializeGrid builds the grid's "Group by Field" menu from its columns.
            grid.DataSource = dt
            grid.InitializeGrid()

            Me.resultContainerPanel.Controls.Add(grid)

            ' From the second grid on, a top-docked splitter is added so the stacked grids can be
            ' resized. A lone grid's panel is simply sized to the tab page.
            If Me.resultContainerPanel.Controls.Count > 1 Then

                Dim splitter As New DevExpress.XtraEditors.SplitterControl()
                splitter.Dock = DockStyle.Top

                Me.resultContainerPanel.Controls.Add(splitter)
                splitter.BringToFront()
            Else
                Me.resultContainerPanel.Height = Me.resultTabPage.Height
            End If

            FormatResultPageControlsLayout()

            ' Reports the number of rows in the returned table.
            AppendQueryResultMessage(dt.Rows.Count)
            Return True
        Catch ex As Exception
            AppendQueryMessage(ex.Message)
            Return False
        End Try
    End Function

    Private Sub AppendQueryResultMessage(ByVal rowsAffected As Integer)
        ' Example: with an empty box and 3 rows, the text becomes a newline, "(3 row(s)
        ' affected)", and another newline.
        Me.messageTextBox.Text = String.Format("{0}{1}({2} row(s) affected){1}", Me.messageTextBox.Text, Environment.NewLine, rowsAffected.ToString())
    End Sub

    Private Sub AppendQueryMessage(ByVal errorMessage As String)
        Me.messageTextBox.Text = String.Format("{0}{1}{2}{1}", Me.messageTextBox.Text, Environment.NewLine, errorMessage)
    End Sub


    Private Sub FormatResultPageControlsLayout()
        ' With fewer than two controls there is a single grid, and it keeps the panel height
        ' already set.
        If Me.resultContainerPanel.Controls.Count < 2 Then
            Return
        End If

        Dim resultGrid As ResultGrid = Nothing

        ' Splitters are counted too, so n grids make 2n−1 controls and (count+1)\2 gives back n.
        ' For example, 3 grids (5 controls) on a 600-pixel tab get 600\3 = 200 each.
        Dim gridHeight As Integer = Me.resultTabPage.Height \ ((Me.resultContainerPanel.Controls.Count + 1) \ 2)

        ' Each grid is at least 100 pixels high, and the panel then grows taller than the tab.
        If gridHeight < 100 Then
            gridHeight = 100
        End If

        '-- loop thru, set the height of evry grid 
        '-- and find the last control of type ResultGrid
        For Each c As Control In Me.resultContainerPanel.Controls
            If c.[GetType]() Is GetType(ResultGrid) Then

                c.Dock = DockStyle.Top
                c.Height = gridHeight

                resultGrid = DirectCast(c, ResultGrid)
            End If
        Next

        ' Example: a 250-pixel tab with 3 grids gives 250\3 = 83, raised to 100. Then 5 controls ×
        ' 100 = 500 exceeds 250, so the panel becomes 500 high.
        If Me.resultContainerPanel.Controls.Count * gridHeight > Me.resultTabPage.Height Then
            Me.resultContainerPanel.Height = Me.resultContainerPanel.Controls.Count * gridHeight
        Else
            Me.resultContainerPanel.Height = Me.resultTabPage.Height
        End If

        ' Make last ResultGrid a dock fill to eat up the remaining space
        If resultGrid IsNot Nothing Then
            resultGrid.Dock = DockStyle.Fill
            resultGrid.BringToFront()
        End If

    End Sub

    Private Function SplitQueries(ByVal text As String) As String()
        ' Splits on line feeds only. A trailing carriage return stays on each line and disappears
        ' in the later Trim checks.
        Dim queryArray() As String = text.Split(ControlChars.Lf)

        Dim sb As New StringBuilder()

        For Each line As String In queryArray
            ' A line is dropped only when its first non-blank characters are "--". A "--" comment
            ' after code on the same line stays in the statement.
            If Not line.Trim().StartsWith("--") Then
                sb.AppendLine(line)
            End If
        Next

        Dim fullText As String = sb.ToString()

        ' A "|" goes before each keyword, matched only in lower, title or upper case, and the
        ' keyword is lowercased. Every whole-word occurrence counts (not one inside a name such as
        ' LastUpdate). Example: "SELECT a FROM t" then "DELETE FROM t" gives "", "select a FROM t",
        ' "delete FROM t", and the empty piece is skipped.
        For Each word As String In New String() {"select", "insert", "update", "delete"}
            fullText = RegularExpressions.Regex.Replace(fullText, String.Format("\b({0}|{1}|{2})\b", word, StrConv(word, VbStrConv.ProperCase), word.ToUpper()), "|" & word)
        Next

        Return fullText.Split("|"c)
    End Function


    Private Sub toolShowHideGroupByRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles toolShowHideGroupByRow.Click
        Try
            CursorBusy()
            For Each c As Control In Me.resultContainerPanel.Controls
                If c.[GetType]() Is GetType(ResultGrid) Then
                    ' Every grid's group-by row follows the toggle's checked state.
                    DirectCast(c, ResultGrid).GroupByRow.Visible = Me.toolShowHideGroupByRow.Checked()

                End If
            Next
        Catch ex As Exception
            HandleError(ex)
        Finally
            CursorDefault()
        End Try
    End Sub

    Private Sub toolExport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles toolExport.Click

        Try
            CursorBusy()
            For Each c As Control In Me.resultContainerPanel.Controls
                If c.[GetType]() Is GetType(ResultGrid) Then
                    ' Every grid is exported into the user's Personal (Documents) folder.
                    DirectCast(c, ResultGrid).ExportToExcel(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal))
                End If
            Next
        Catch ex As Exception
            HandleError(ex)
        Finally
            CursorDefault()
        End Try
    End Sub


    Private Sub toolQuickSerachGo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles toolQuickSerachGo.Click
        Try
            CursorBusy()
            For Each c As Control In Me.resultContainerPanel.Controls
                If c.[GetType]() Is GetType(ResultGrid) Then
                    ' Applies the same search text to every grid.
                    DirectCast(c, ResultGrid).QuickFind(Me.toolQuickSearchText.Text())
                End If
            Next
        Catch ex As Exception
            HandleError(ex)
        Finally
            CursorDefault()
        End Try
    End Sub

    Private Sub toolQuickSerachClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles toolQuickSerachClear.Click
        Try
            Me.toolQuickSearchText.Clear()
            ' Clicking Go with an empty box runs QuickFind with empty text on every grid.
            toolQuickSerachGo.PerformClick()
        Catch ex As Exception
            HandleError(ex)
        End Try
    End Sub

    Private Sub toolCopyResult_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles toolCopyResult.Click
        Try
            CursorBusy()
            ' Copy works only on the focused grid. When no grid has focus, the thrown message is
            ' shown through HandleError.
            Dim grid As ResultGrid = GetActiveGrid()
            If grid Is Nothing Then
                Throw New Exception("Please select one of the grids")
            End If

            System.Windows.Forms.Clipboard.Clear()

            ' The focused grid's results are put on the clipboard as CSV text.
            System.Windows.Forms.Clipboard.SetText(grid.GetResultsAsCSV())
        Catch ex As Exception
            HandleError(ex)
        Finally
            CursorDefault()
        End Try
    End Sub

    Private Sub toolFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles toolFind.Click
        Dim grid As ResultGrid = Nothing
        Try
            CursorBusy()
            ' Unlike Copy, Find does nothing and shows no message when no grid has focus.
            grid = GetActiveGrid()
            If grid IsNot Nothing Then

                Dim findForm As Obtaza.Windows.Forms.XGrid.FindForm = New Obtaza.Windows.Forms.XGrid.FindForm()

                findForm.InitializeForm(grid)
                findForm.Show()
            End If
        Catch ex As Exception
            HandleError(ex)
        Finally
            CursorDefault()
        End Try
    End Sub


    Private Function GetActiveGrid() As ResultGrid
        For Each c As Control In Me.resultContainerPanel.Controls
            ' The exact type comparison ignores subclasses of ResultGrid. The first focused grid
            ' wins, and Nothing means none has focus.
            If c.[GetType]() Is GetType(ResultGrid) AndAlso c.Focused() Then
                Return DirectCast(c, ResultGrid)
            End If
        Next

        Return Nothing
    End Function

    Public Sub SaveFile()
        ' A new script has a Nothing path, for which File.Exists returns False. That case, and a
        ' path whose file no longer exists, go through Save As.
        If System.IO.File.Exists(_filePath) Then
            System.IO.File.WriteAllText(_filePath, Me.memoEdit1.Text)
        Else

            Dim saveFileDialog As New SaveFileDialog()
            saveFileDialog.Filter = "SQL Files (*.sql)|*.sql|All Files (*.*)|*.*"

            If saveFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                System.IO.File.WriteAllText(saveFileDialog.FileName, Me.memoEdit1.Text)
                _filePath = saveFileDialog.FileName
            Else
                Return
            End If
        End If

        ' Resetting the baseline makes IsDirty report False after saving; a cancelled Save As
        ' returned above and leaves the script dirty.
        _originalQuery = Me.memoEdit1.Text
    End Sub

    Private Sub CursorBusy()
        ' Sets the cursor on the whole containing form, not just on this control.
        Me.FindForm().Cursor = Cursors.WaitCursor
    End Sub

    Private Sub HandleError(ByVal ex As Exception)
        Obtaza.Windows.Forms.MyMessageBox.ErrorBox(ex.Message)
    End Sub

    Private Sub CursorDefault()
        Me.FindForm().Cursor = Cursors.Default
    End Sub
#End Region

End Class
End Namespace
