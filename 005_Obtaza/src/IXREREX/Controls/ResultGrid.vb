' Read-only Xceed grid for query results. It has a group-by row and a column header row, a
' context-menu Copy that puts the rows on the clipboard as comma-separated text, and a quick find
' that hides rows with no matching cell. InitializeGrid must run once before GroupByRow is read,
' because it adds the group-by row as the first fixed header row, which that property casts back.
Imports Obtaza
Imports Obtaza.Windows.Forms
Imports Obtaza.Windows.Forms.XGrid
Imports Xceed.Grid
Imports System.Text

Namespace Global.IXREREX.Controls
    Friend Class ResultGrid : Inherits XGridControl

        Public ReadOnly Property GroupByRow() As Xceed.Grid.GroupByRow
            Get
                Return CType(Me.FixedHeaderRows(0), Xceed.Grid.GroupByRow)
            End Get
        End Property

        Sub InitializeGrid()
            Me.ReadOnly = True
            Me.ActivateContextMenu()
            ' The group-by row must stay at index 0 of FixedHeaderRows, which is the index
            ' GroupByRow reads.
            Me.FixedHeaderRows.Add(New Xceed.Grid.GroupByRow)
            Me.FixedHeaderRows.Add(New Xceed.Grid.ColumnManagerRow)
            Me.Dock = DockStyle.Fill
            Me.ContextMenuStrip.Items.Add(New ToolStripMenuItem("Copy", Nothing, AddressOf copyMenu_Click))
        End Sub


        Private Sub copyMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            Try
                ' Any failure while clearing the clipboard, building the text or setting it is
                ' shown in an error box and not rethrown.
                Clipboard.Clear()
                Clipboard.SetText(GetResultsAsCSV())
            Catch ex As Exception
                MyMessageBox.ErrorBox(ex.Message)
            End Try
        End Sub

        Sub RefreshGrid(ByVal dataSource As System.Data.DataTable)
            Me.DataSource = dataSource
        End Sub

        Function GetResultsAsCSV() As String

            ' A grid with no columns yields an empty string with no header line.
            If Columns.Count = 0 Then Return String.Empty
            Dim builder As New StringBuilder
            ' The header line is the field names joined by a comma and a space; for columns Id and
            ' Name it reads "Id, Name".
            builder.Append(Columns(0).FieldName)
            For index = 1 To Columns.Count - 1
                builder.Append(String.Format(", {0}", Columns(index).FieldName))
            Next
            builder.AppendLine()

            ' Each data row becomes one line, produced by the single-row overload.
            For Each row As Xceed.Grid.DataRow In DataRows
                builder.AppendLine(GetResultsAsCSV(row))
            Next

            Return builder.ToString()

        End Function

        Function GetResultsAsCSV(ByVal row As Xceed.Grid.DataRow) As String
            Dim builder As New StringBuilder
            ' Cells are read by position from 0 to Columns.Count - 1, so values follow the column
            ' order. Each value is written with ToString and joined by a comma and a space.
            builder.Append(row.Cells(0).Value.ToString())
            For index = 1 To Columns.Count - 1
                builder.Append(String.Format(", {0}", row.Cells(index).Value.ToString()))
            Next
            Return builder.ToString()
        End Function

        Sub QuickFind(ByVal value As String)

            ' An empty or Nothing search value makes every row visible again. Any other value sets
            ' each row's visibility from FilterRow.
            If String.IsNullOrEmpty(value) Then
                For Each row As Xceed.Grid.DataRow In DataRows
                    row.Visible = True
                Next
            Else
                For Each row As Xceed.Grid.DataRow In DataRows
                    row.Visible = FilterRow(row, value)
                Next
            End If

        End Sub

        Private Function FilterRow(ByVal row As Xceed.Grid.DataRow, ByVal value As String) As Boolean
            For Each cell As DataCell In row.Cells
                ' The match is case-insensitive and ignores spaces around the search text; for
                ' example, " abc" matches a cell holding "xABCy". The check stops at the first
                ' matching cell.
                If cell.Value.ToString().ToLower().Contains(value.Trim().ToLower()) Then
                    Return True
                End If
            Next
            Return False
        End Function

    End Class
End Namespace
