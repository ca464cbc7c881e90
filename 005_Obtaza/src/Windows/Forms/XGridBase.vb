Namespace Windows.Forms
''' <summary>
''' Grid over a list of objects: only the columns asked for are shown, icon columns, a refresh that
''' keeps the current row, busy cursor and error display.
''' </summary>
Public Class XGridBase
    Inherits v2.XGridBase

    ''' <summary>
    ''' Binds the list with all its columns hidden under a column header row, sorted by
    ''' sortFieldName (none when empty).
    ''' </summary>
    Public Sub InitializeGrid(ByVal dataSource As Object, ByVal sortFieldName As String)
        If FixedHeaderRows.Count = 0 Then
            FixedHeaderRows.Add(New Xceed.Grid.ColumnManagerRow())
        End If
        Me.DataSource = dataSource
        HideAllColumns()
        SortedColumns.Clear()
        If sortFieldName <> String.Empty Then
            SortedColumns.Add(sortFieldName)
        End If
    End Sub

    Public Function ShowIconColumn(ByVal fieldName As String, ByVal visibleIndex As Integer) As Xceed.Grid.Column
        Dim colRef As Xceed.Grid.Column = ShowColumn(fieldName, visibleIndex, "", 30)
        colRef.ReadOnly = True
        colRef.CanBeSorted = False
        colRef.CanBeGrouped = False
        Return colRef
    End Function

    ''' <summary>
    ''' Reads the list again; with keepCurrentRow the row holding the current row's keyFieldName
    ''' value becomes current again.
    ''' </summary>
    Public Sub RefreshGrid(ByVal dataSource As Object, ByVal keyFieldName As String, ByVal keepCurrentRow As Boolean)
        Dim key As Object = Nothing
        If keepCurrentRow AndAlso keyFieldName <> String.Empty AndAlso IsCurrentRowDataRow() Then
            key = GetCellValue(keyFieldName)
        End If
        Me.DataSource = dataSource
        If key IsNot Nothing Then
            For Each row As Xceed.Grid.DataRow In DataRows
                If key.Equals(row.Cells(keyFieldName).Value) Then
                    CurrentRow = row
                End If
            Next
        End If
        Me.Refresh()
    End Sub

    Protected Sub HandleError(ByVal ex As Exception)
        MsgBox(ex.Message, MsgBoxStyle.Critical, My.Application.Info.ProductName)
    End Sub

    Protected Sub CursorBusy()
        Me.Cursor = Cursors.WaitCursor
    End Sub

    Protected Sub CursorDefault()
        Me.Cursor = Cursors.Default
    End Sub

End Class
End Namespace
