' Extends the Xceed grid control with ready-made styling, column setup, typed cell reads, checkbox
' row selection, row reordering, exporting, printing and a right-click menu. Caller callbacks for
' double-click, entering edit and row deletion are kept in private delegate fields. Private router
' methods pass the grid's events on to them, and every hookup removes the handler before adding
' it, so repeated calls never stack duplicates. Fixed column names tie the helpers together:
' AddRowSelectorColumn must run before the checkbox helpers, and EnableRowOrdering before
' MoveRowsUp or MoveRowsDown. ActivateContextMenu builds its menu once and keeps its items in step
' with the current cell and the grouping through grid events.
Imports Obtaza.CodeBase
Imports Obtaza.Windows.Forms.XGrid
Imports System.Text.RegularExpressions
Imports System.Windows
Imports System.Windows.Forms
Imports Xceed.Grid.Editors
Imports Xceed.Grid.Viewers
Imports Xceed.Editors
Imports Xceed.Grid.Reporting
Imports Xceed.Grid.Exporting


Namespace Windows.Forms.XGrid
''' <summary>
''' One instance holds at most one caller callback of each kind, because each Subscribe call or
''' property set replaces the stored delegate instead of adding to it.
''' </summary>
Public Class XGridControl
    Inherits Xceed.Grid.GridControl

    ''' <summary>
    ''' Created on the first AttachToolbarHandlers call and reused after that; while it is Nothing,
    ''' RemoveToolbarHandlers does nothing.
    ''' </summary>
    Private _theToolbarHandler As ToolbarHandler

    Public Const AddressColumnName As String = "Address"
    ''' <summary>
    ''' Field name of the Boolean checkbox column. Every checkbox helper looks its cells up by this
    ''' name, so AddRowSelectorColumn has to run before any of them.
    ''' </summary>
    Public Const RowSelectorColumnName As String = "Selection"
    ''' <summary>
    ''' Field name used by AddImageColumn for its read-only picture column.
    ''' </summary>
    Public Const ImageColumnName As String = "img"
    ''' <summary>
    ''' Field name of the hidden Integer column that holds each row's position; EnableRowOrdering
    ''' creates it and MoveRowsUp and MoveRowsDown exchange its values.
    ''' </summary>
    Public Const SortColumnName As String = "rowsorting"

    ''' <summary>
    ''' Starting check state given to each data row added after AddRowSelectorColumn hooks
    ''' AddingDataRow. Each call to that method overwrites it.
    ''' </summary>
    Private _selectAllRows As Boolean = True
    ''' <summary>
    ''' Each of these delegates is invoked by a private router (xgridCell_DoubleClick,
    ''' xgridCell_EnteringEdit, xgrid_HandleDeleteKeyDown), and the router skips the call while the
    ''' delegate is Nothing.
    ''' </summary>
    Private _doubleClickHandler As CellDoubleClickEventHandler
    Private _cellEnteringEditHandler As CellEnteringEditEventHandler
    ''' <summary>
    ''' Called when the Delete key is confirmed. SubscribeToRowDeleteEvent sets it to the caller's
    ''' handler; DefaultRowDeletionHandling sets it to xgrid_DeleteRow or clears it.
    ''' </summary>
    Private _deleteRowHandler As DeleteRowEventHandler
    ''' <summary>
    ''' Only the InsertionRow property writes this field, and only SubscribeToCellEnteringEditEvent
    ''' reads it.
    ''' </summary>
    Private _insertionRowInstance As Xceed.Grid.InsertionRow
    Private _dataRowTemplateInstance As Xceed.Grid.DataRow

    Public Sub New()
        ' Goes through the property setter, so every new grid opens the find window on Ctrl+F
        ' until EnableSearch is set to False.
        EnableSearch = True
    End Sub

    ''' <summary>
    ''' Builds a complete style sheet in code, then applies it in a single BeginInit/EndInit batch
    ''' along with layout settings. Header colors are copied from the footer, and group-by cell
    ''' colors from the column manager row, so changing one source value changes both places.
    ''' </summary>
    Public Sub ApplyVisualStyleSheet1()
        Dim sheet As New Xceed.Grid.StyleSheet
        sheet.Grid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        sheet.Grid.BackColor = Color.White
        sheet.Grid.ForeColor = Color.Black
        sheet.Grid.Font = New Font("Verdana", 8.25F)
        sheet.Grid.SelectionBackColor = Color.FromArgb(87, 104, 169)
        sheet.Grid.SelectionForeColor = Color.White
        sheet.Grid.InactiveSelectionBackColor = Color.FromArgb(176, 183, 214)
        sheet.Grid.InactiveSelectionForeColor = Color.Black
        sheet.Grid.GridLineColor = Color.LightGray
        sheet.FixedFooter.ForeColor = Color.FromArgb(23, 40, 111)
        sheet.FixedFooter.BackColor = Color.FromArgb(246, 246, 251)
        sheet.FixedFooter.Font = New Font(sheet.Grid.Font, FontStyle.Bold)
        sheet.FixedHeader.ForeColor = sheet.FixedFooter.ForeColor
        sheet.FixedHeader.BackColor = sheet.FixedFooter.BackColor
        sheet.FixedHeader.Font = sheet.FixedFooter.Font
        sheet.GridFooter.BackColor = Color.FromArgb(246, 246, 251)
        sheet.GridHeader.BackColor = sheet.GridFooter.BackColor
        sheet.ColumnManagerRow.BackColor = Color.FromArgb(232, 233, 239)
        sheet.ColumnManagerRow.ForeColor = Color.FromArgb(136, 53, 1)
        sheet.ColumnManagerRow.Font = New Font(sheet.Grid.Font, FontStyle.Bold)
        sheet.RowSelectorPane.BackColor = sheet.ColumnManagerRow.BackColor
        sheet.GroupByRow.BackColor = Color.FromArgb(197, 197, 201)
        sheet.GroupByRow.CellBackColor = sheet.ColumnManagerRow.BackColor
        sheet.GroupByRow.CellForeColor = sheet.ColumnManagerRow.ForeColor
        sheet.GroupByRow.CellFont = sheet.ColumnManagerRow.Font
        sheet.GroupMargin.BackColor = Color.FromArgb(236, 236, 241)
        sheet.GroupManagerRow.BackColor = sheet.GroupMargin.BackColor
        ' Two DataRows styles are added. DataRows(0) gets a tinted background and DataRows(1) only
        ' a fore color, so rows using the second style keep the grid's white background.
        sheet.DataRows.Add(New Xceed.Grid.VisualGridElementStyle)
        sheet.DataRows(0).ForeColor = Color.FromArgb(23, 40, 111)
        sheet.DataRows(0).BackColor = Color.FromArgb(254, 235, 200)
        sheet.DataRows.Add(New Xceed.Grid.VisualGridElementStyle)
        sheet.DataRows(1).ForeColor = Color.FromArgb(29, 50, 139)
        ' Everything after this point changes the live grid. The BeginInit/EndInit pair groups
        ' these changes into one update.
        BeginInit()
        ' ResetStyle runs before ApplyStyleSheet, so colors left by an earlier call to any
        ' ApplyVisualStyleSheet method do not mix with the new sheet.
        ResetStyle()
        ApplyStyleSheet(sheet)
        FixedColumnSplitter.Visible = False
        ' With automatic column creation off, columns come only from the AddColumn,
        ' AddNumberColumn, AddRowSelectorColumn and AddImageColumn helpers or from direct
        ' Columns.Add calls.
        AutoCreateColumns = False
        DataRowTemplate.OverrideUIStyle = True
        DataRowTemplate.Height = 25
        AllowCellNavigation = True
        ' Header rows are matched by exact type, so only GroupByRow rows become 35 high and
        ' ColumnManagerRow rows 25; other header rows keep their height.
        For Each headerRow As Xceed.Grid.Row In FixedHeaderRows
            If headerRow.GetType Is GetType(Xceed.Grid.GroupByRow) Then
                headerRow.Height = 35
            ElseIf headerRow.GetType Is GetType(Xceed.Grid.ColumnManagerRow) Then
                headerRow.Height = 25
            End If
        Next
        ' This loop walks FooterRows. Summary rows created by the SummaryRow property go into
        ' FixedFooterRows, so this bold-and-30-high step does not touch them.
        For Each footerRow As Xceed.Grid.Row In FooterRows
            If footerRow.GetType Is GetType(Xceed.Grid.SummaryRow) Then
                footerRow.Font = New Font(footerRow.Font, FontStyle.Bold)
                footerRow.Height = 30
            End If
        Next
        EndInit()
    End Sub

    ''' <summary>
    ''' Uses the same base sheet as ApplyVisualStyleSheet3 but also makes sure a styled title
    ''' TextRow sits among the fixed header rows. The row selector pane is forced to LightCoral
    ''' after the sheet is applied, which overrides the pane color the sheet copies from the column
    ''' manager row.
    ''' </summary>
    Public Sub ApplyVisualStyleSheet2()
        Dim sheet As New Xceed.Grid.StyleSheet
        sheet.Grid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        sheet.Grid.BackColor = Color.White
        sheet.Grid.ForeColor = Color.Black
        sheet.Grid.Font = New Font("Verdana", 8.25F)
        sheet.Grid.SelectionBackColor = Color.FromArgb(87, 104, 169)
        sheet.Grid.SelectionForeColor = Color.White
        sheet.Grid.InactiveSelectionBackColor = Color.Gray
        sheet.Grid.InactiveSelectionForeColor = Color.White
        sheet.Grid.GridLineColor = Color.White
        sheet.FixedFooter.ForeColor = Color.FromArgb(23, 40, 111)
        sheet.FixedFooter.BackColor = Color.FromArgb(246, 246, 251)
        sheet.FixedFooter.Font = New Font(sheet.Grid.Font, FontStyle.Bold)
        sheet.FixedHeader.Font = sheet.FixedFooter.Font
        sheet.GridFooter.BackColor = Color.FromArgb(246, 246, 251)
        sheet.GridHeader.BackColor = sheet.GridFooter.BackColor
        sheet.ColumnManagerRow.ForeColor = Color.FromArgb(136, 53, 1)
        sheet.ColumnManagerRow.BackColor = Color.FromArgb(224, 224, 224)
        sheet.ColumnManagerRow.Font = New Font(sheet.Grid.Font, FontStyle.Bold)
        sheet.RowSelectorPane.BackColor = sheet.ColumnManagerRow.BackColor
        sheet.GroupByRow.BackColor = Color.FromArgb(197, 197, 201)
        sheet.GroupByRow.CellBackColor = sheet.ColumnManagerRow.BackColor
        sheet.GroupByRow.CellForeColor = sheet.ColumnManagerRow.ForeColor
        sheet.GroupByRow.CellFont = sheet.ColumnManagerRow.Font
        sheet.GroupMargin.BackColor = Color.FromArgb(236, 236, 241)
        sheet.GroupManagerRow.BackColor = sheet.GroupMargin.BackColor
        sheet.DataRows.Add(New Xceed.Grid.VisualGridElementStyle)
        sheet.DataRows(0).ForeColor = Color.Black
        sheet.DataRows(0).BackColor = Color.FromArgb(240, 240, 240)
        sheet.DataRows.Add(New Xceed.Grid.VisualGridElementStyle)
        sheet.DataRows(1).ForeColor = Color.Black
        ' The existing title row is looked up before BeginInit and ResetStyle. Only the first
        ' TextRow found is used.
        Dim titleRow As Xceed.Grid.TextRow = Nothing
        For Each headerRow As Xceed.Grid.Row In FixedHeaderRows
            If headerRow.GetType Is GetType(Xceed.Grid.TextRow) Then
                titleRow = CType(headerRow, Xceed.Grid.TextRow)
                Exit For
            End If
        Next
        BeginInit()
        ResetStyle()
        ApplyStyleSheet(sheet)
        RowSelectorPane.BackColor = Color.LightCoral
        ' HideSelection = False keeps the selection drawn when the grid loses focus, which is
        ' where the gray/white inactive selection colors of this sheet are used.
        HideSelection = False
        FixedColumnSplitter.Visible = False
        AutoCreateColumns = False
        DataRowTemplate.OverrideUIStyle = True
        DataRowTemplate.Height = 24
        AllowCellNavigation = True
        ' A title row is created only when none exists. Calling this method repeatedly therefore
        ' restyles one title row and does not stack new ones.
        If titleRow Is Nothing Then
            titleRow = New Xceed.Grid.TextRow
            titleRow.Text = "Example Software Co."
            FixedHeaderRows.Add(titleRow)
        End If
        ' These settings apply to a title row that was found as well as to a new one, so an
        ' existing title keeps its text but takes this look.
        titleRow.BackColor = Color.Firebrick
        ' A title row that can be neither current nor selected stays out of keyboard navigation
        ' and of SelectedRows, so it never reaches the data-row checks in the Delete key path.
        titleRow.CanBeCurrent = False
        titleRow.CanBeSelected = False
        titleRow.Font = New Font("Tahoma", 10.0F, FontStyle.Bold Or FontStyle.Underline)
        titleRow.ForeColor = Color.White
        titleRow.Height = 23
        titleRow.HorizontalAlignment = Xceed.Grid.HorizontalAlignment.Left
        titleRow.VerticalAlignment = Xceed.Grid.VerticalAlignment.Center
        For Each footerRow As Xceed.Grid.Row In FooterRows
            If footerRow.GetType Is GetType(Xceed.Grid.SummaryRow) Then
                footerRow.Font = New Font(footerRow.Font, FontStyle.Bold)
                footerRow.Height = 30
            End If
        Next
        EndInit()
    End Sub

    ''' <summary>
    ''' Same sheet and post-sheet settings as ApplyVisualStyleSheet2, including the LightCoral row
    ''' selector pane and 24-pixel data rows, but without the title row step.
    ''' </summary>
    Public Sub ApplyVisualStyleSheet3()
        Dim sheet As New Xceed.Grid.StyleSheet
        sheet.Grid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        sheet.Grid.BackColor = Color.White
        sheet.Grid.ForeColor = Color.Black
        sheet.Grid.Font = New Font("Verdana", 8.25F)
        sheet.Grid.SelectionBackColor = Color.FromArgb(87, 104, 169)
        sheet.Grid.SelectionForeColor = Color.White
        sheet.Grid.InactiveSelectionBackColor = Color.Gray
        sheet.Grid.InactiveSelectionForeColor = Color.White
        sheet.Grid.GridLineColor = Color.White
        sheet.FixedFooter.ForeColor = Color.FromArgb(23, 40, 111)
        sheet.FixedFooter.BackColor = Color.FromArgb(246, 246, 251)
        sheet.FixedFooter.Font = New Font(sheet.Grid.Font, FontStyle.Bold)
        sheet.FixedHeader.Font = sheet.FixedFooter.Font
        sheet.GridFooter.BackColor = Color.FromArgb(246, 246, 251)
        sheet.GridHeader.BackColor = sheet.GridFooter.BackColor
        sheet.ColumnManagerRow.ForeColor = Color.FromArgb(136, 53, 1)
        sheet.ColumnManagerRow.BackColor = Color.FromArgb(224, 224, 224)
        sheet.ColumnManagerRow.Font = New Font(sheet.Grid.Font, FontStyle.Bold)
        sheet.RowSelectorPane.BackColor = sheet.ColumnManagerRow.BackColor
        sheet.GroupByRow.BackColor = Color.FromArgb(197, 197, 201)
        sheet.GroupByRow.CellBackColor = sheet.ColumnManagerRow.BackColor
        sheet.GroupByRow.CellForeColor = sheet.ColumnManagerRow.ForeColor
        sheet.GroupByRow.CellFont = sheet.ColumnManagerRow.Font
        sheet.GroupMargin.BackColor = Color.FromArgb(236, 236, 241)
        sheet.GroupManagerRow.BackColor = sheet.GroupMargin.BackColor
        sheet.DataRows.Add(New Xceed.Grid.VisualGridElementStyle)
        sheet.DataRows(0).ForeColor = Color.Black
        sheet.DataRows(0).BackColor = Color.FromArgb(240, 240, 240)
        sheet.DataRows.Add(New Xceed.Grid.VisualGridElementStyle)
        sheet.DataRows(1).ForeColor = Color.Black
        BeginInit()
        ResetStyle()
        ApplyStyleSheet(sheet)
        RowSelectorPane.BackColor = Color.LightCoral
        HideSelection = False
        FixedColumnSplitter.Visible = False
        AutoCreateColumns = False
        DataRowTemplate.OverrideUIStyle = True
        DataRowTemplate.Height = 24
        AllowCellNavigation = True
        For Each footerRow As Xceed.Grid.Row In FooterRows
            If footerRow.GetType Is GetType(Xceed.Grid.SummaryRow) Then
                footerRow.Font = New Font(footerRow.Font, FontStyle.Bold)
                footerRow.Height = 30
            End If
        Next
        EndInit()
    End Sub

    ''' <summary>
    ''' Applies the same settings as ApplyVisualStyleSheet3, line for line. Summary footer rows in
    ''' FooterRows are again made bold and 30 high.
    ''' </summary>
    Public Sub ApplyVisualStyleSheetMMS()
        Dim sheet As New Xceed.Grid.StyleSheet
        sheet.Grid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        sheet.Grid.BackColor = Color.White
        sheet.Grid.ForeColor = Color.Black
        sheet.Grid.Font = New Font("Verdana", 8.25F)
        sheet.Grid.SelectionBackColor = Color.FromArgb(87, 104, 169)
        sheet.Grid.SelectionForeColor = Color.White
        sheet.Grid.InactiveSelectionBackColor = Color.Gray
        sheet.Grid.InactiveSelectionForeColor = Color.White
        sheet.Grid.GridLineColor = Color.White
        sheet.FixedFooter.ForeColor = Color.FromArgb(23, 40, 111)
        sheet.FixedFooter.BackColor = Color.FromArgb(246, 246, 251)
        sheet.FixedFooter.Font = New Font(sheet.Grid.Font, FontStyle.Bold)
        sheet.FixedHeader.Font = sheet.FixedFooter.Font
        sheet.GridFooter.BackColor = Color.FromArgb(246, 246, 251)
        sheet.GridHeader.BackColor = sheet.GridFooter.BackColor
        sheet.ColumnManagerRow.ForeColor = Color.FromArgb(136, 53, 1)
        sheet.ColumnManagerRow.BackColor = Color.FromArgb(224, 224, 224)
        sheet.ColumnManagerRow.Font = New Font(sheet.Grid.Font, FontStyle.Bold)
        sheet.RowSelectorPane.BackColor = sheet.ColumnManagerRow.BackColor
        sheet.GroupByRow.BackColor = Color.FromArgb(197, 197, 201)
        sheet.GroupByRow.CellBackColor = sheet.ColumnManagerRow.BackColor
        sheet.GroupByRow.CellForeColor = sheet.ColumnManagerRow.ForeColor
        sheet.GroupByRow.CellFont = sheet.ColumnManagerRow.Font
        sheet.GroupMargin.BackColor = Color.FromArgb(236, 236, 241)
        sheet.GroupManagerRow.BackColor = sheet.GroupMargin.BackColor
        sheet.DataRows.Add(New Xceed.Grid.VisualGridElementStyle)
        sheet.DataRows(0).ForeColor = Color.Black
        sheet.DataRows(0).BackColor = Color.FromArgb(240, 240, 240)
        sheet.DataRows.Add(New Xceed.Grid.VisualGridElementStyle)
        sheet.DataRows(1).ForeColor = Color.Black
        BeginInit()
        ResetStyle()
        ApplyStyleSheet(sheet)
        RowSelectorPane.BackColor = Color.LightCoral
        HideSelection = False
        FixedColumnSplitter.Visible = False
        AutoCreateColumns = False
        DataRowTemplate.OverrideUIStyle = True
        DataRowTemplate.Height = 24
        AllowCellNavigation = True
        For Each footerRow As Xceed.Grid.Row In FooterRows
            If footerRow.GetType Is GetType(Xceed.Grid.SummaryRow) Then
                footerRow.Font = New Font(footerRow.Font, FontStyle.Bold)
                footerRow.Height = 30
            End If
        Next
        EndInit()
    End Sub

    ''' <summary>
    ''' Raised by ToggleRowSelector once for each writable row before its checkbox is written. A
    ''' handler can change e.Checked to change the value written, or set e.Handled to keep the cell
    ''' unchanged.
    ''' </summary>
    Public Event RowSelectorCheckStateChanged(ByVal sender As Object, ByVal e As RowSelectorCheckStateChangeEventArgs)
    ''' <summary>
    ''' Stores the caller's handler and routes DoubleClick from each DataRowTemplate cell through
    ''' xgridCell_DoubleClick. A second call replaces the handler instead of adding one.
    ''' </summary>
    Public Sub SubscribeToCellDoubleClickEvent(ByVal handler As CellDoubleClickEventHandler)
        _doubleClickHandler = handler

        For Each c As Xceed.Grid.Cell In DataRowTemplate.Cells
            ' Removing before adding leaves exactly one subscription per cell, however many times
            ' this method is called.
            RemoveHandler c.DoubleClick, AddressOf xgridCell_DoubleClick
            AddHandler c.DoubleClick, AddressOf xgridCell_DoubleClick
        Next
    End Sub
    ''' <summary>
    ''' Stores the caller's handler, then routes EnteringEdit from the insertion row's cells (when
    ''' the InsertionRow property was set) and from the DataRowTemplate cells through
    ''' xgridCell_EnteringEdit.
    ''' </summary>
    Public Sub SubscribeToCellEnteringEditEvent(ByVal handler As CellEnteringEditEventHandler)
        _cellEnteringEditHandler = handler

        ' Without an InsertionRow set through the property, only the data row template cells are
        ' wired.
        If _insertionRowInstance IsNot Nothing Then
            For Each c As Xceed.Grid.Cell In _insertionRowInstance.Cells
                RemoveHandler c.EnteringEdit, AddressOf xgridCell_EnteringEdit
                AddHandler c.EnteringEdit, AddressOf xgridCell_EnteringEdit
            Next
        End If

        If DataRowTemplate Is Nothing Then
            Exit Sub
        End If
        ' Template cells are cast to DataCell by the loop variable, so every cell in the template
        ' must be a DataCell for this loop to run.
        For Each c As Xceed.Grid.DataCell In DataRowTemplate.Cells

            RemoveHandler c.EnteringEdit, AddressOf xgridCell_EnteringEdit
            AddHandler c.EnteringEdit, AddressOf xgridCell_EnteringEdit
        Next
    End Sub

    ''' <summary>
    ''' Replaces any earlier delete handler, including the default one from
    ''' DefaultRowDeletionHandling. The handler receives DeleteRowEventArgs and blocks the removal
    ''' by setting Handled to True.
    ''' </summary>
    Public Sub SubscribeToRowDeleteEvent(ByVal handler As DeleteRowEventHandler)
        _deleteRowHandler = handler
        RemoveHandler Me.KeyDown, AddressOf xgrid_HandleDeleteKeyDown
        AddHandler Me.KeyDown, AddressOf xgrid_HandleDeleteKeyDown
    End Sub

    ''' <summary>
    ''' Write-only switch. The handler is always removed first and added back only for True, so
    ''' setting True twice still gives one Ctrl+F handler.
    ''' </summary>
    Public WriteOnly Property EnableSearch() As Boolean
        Set(ByVal value As Boolean)
            RemoveHandler Me.KeyDown, AddressOf ActivateFindForm
            If value Then
                AddHandler Me.KeyDown, AddressOf ActivateFindForm
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property that is used to access the instance of the XGridControl's InsertionRow
    ''' </summary>
    Public Property InsertionRow() As Xceed.Grid.InsertionRow
        Set(ByVal value As Xceed.Grid.InsertionRow)
            ' Only stored. SubscribeToCellEnteringEditEvent reads this field when it runs, so set
            ' the property before subscribing for insertion-row cells to be wired.
            _insertionRowInstance = value
        End Set
        Get
            Return _insertionRowInstance
        End Get
    End Property
    ''' <summary>
    ''' True installs xgrid_DeleteRow, which leaves Handled False so the confirmed row is removed.
    ''' False clears the handler and unhooks the Delete key entirely.
    ''' </summary>
    Public WriteOnly Property DefaultRowDeletionHandling() As Boolean
        Set(ByVal value As Boolean)
            If value Then
                _deleteRowHandler = AddressOf xgrid_DeleteRow
                RemoveHandler Me.KeyDown, AddressOf xgrid_HandleDeleteKeyDown
                AddHandler Me.KeyDown, AddressOf xgrid_HandleDeleteKeyDown
            Else
                _deleteRowHandler = Nothing
                RemoveHandler Me.KeyDown, AddressOf xgrid_HandleDeleteKeyDown
            End If

        End Set
    End Property
    ''' <summary>
    ''' True adds one summary row to the fixed footer, with Sum cells for numeric columns; False
    ''' removes the existing one. Setting True when a summary row already exists changes nothing.
    ''' </summary>
    Public WriteOnly Property SummaryRow() As Boolean
        Set(ByVal value As Boolean)
            Dim v_sumrow As Xceed.Grid.Row = Nothing
            For Each r As Xceed.Grid.Row In Me.FixedFooterRows
                ' Rows are matched by exact type full name. If several summary rows exist, the
                ' last one found is the one kept in v_sumrow.
                If r.GetType.FullName = GetType(Xceed.Grid.SummaryRow).FullName Then
                    v_sumrow = r
                End If
            Next
            Dim v_newsumrow As Xceed.Grid.SummaryRow
            If value Then
                If v_sumrow Is Nothing Then
                    v_newsumrow = CreateSummaryRow()
                    Me.FixedFooterRows.Add(v_newsumrow)
                    v_newsumrow.VisibleWhenCollapsed = True
                    ' Only Decimal and Double columns get a Sum cell. Example: with Name (String),
                    ' Amount (Decimal) and Qty (Double), the Amount and Qty cells sum and use the
                    ' two-decimal format, and the Name cell is left as created.
                    For Each c As Xceed.Grid.Column In Me.Columns
                        If c.DataType.FullName = GetType(Decimal).FullName _
                            Or c.DataType.FullName = GetType(Double).FullName Then
                            FormatSummaryCell(CType(v_newsumrow.Cells.Item(c.FieldName), Xceed.Grid.SummaryCell))
                        End If
                    Next
                End If
            Else
                ' Only the one summary row found by the scan is removed.
                If Not v_sumrow Is Nothing Then Me.FixedFooterRows.Remove(v_sumrow)
            End If
        End Set
    End Property
    ''' <summary>
    ''' True hooks GroupAdded so each new group gets its own summary footer; False only unhooks it.
    ''' Footers already built for existing groups stay in place.
    ''' </summary>
    Public WriteOnly Property GroupSummaryRow() As Boolean
        Set(ByVal value As Boolean)
            RemoveHandler MyBase.GroupAdded, AddressOf xgrid_CreateGroupSummaryRow
            If value Then
                AddHandler MyBase.GroupAdded, AddressOf xgrid_CreateGroupSummaryRow
            End If
        End Set
    End Property

    Private Sub ActivateFindForm(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' Ctrl+F opens a new, non-modal FindForm bound to this grid each time, so pressing it
        ' twice opens two windows.
        If e.Control AndAlso e.KeyCode = Keys.F Then
            Dim frm As New FindForm
            frm.InitializeForm(Me)
            frm.Show()
            ' Marking the key handled stops the Ctrl+F press from going on to other KeyDown
            ' handling in the grid.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Shared by the fixed footer summary and the per-group summaries, so both look the same: dark
    ''' gray, black bold text, and still shown when collapsed.
    ''' </summary>
    Private Function CreateSummaryRow() As Xceed.Grid.SummaryRow
        Dim row As Xceed.Grid.SummaryRow = Nothing
        row = New Xceed.Grid.SummaryRow
        row.BackColor = Color.DarkGray
        row.ForeColor = Color.Black
        row.Font = New Font(row.Font, FontStyle.Bold)
        row.VisibleWhenCollapsed = True
        Return row
    End Function

    ''' <summary>
    ''' These four overrides only call the base implementation and add no behavior of their own.
    ''' </summary>
    Protected Overrides Sub OnBindingContextChanged(ByVal e As EventArgs)
        MyBase.OnBindingContextChanged(e)
    End Sub
    Protected Overrides Sub OnColumnAdded(ByVal e As Xceed.Grid.ColumnAddedEventArgs)
        MyBase.OnColumnAdded(e)
    End Sub
    Protected Overrides Sub OnDataBindingChanged(ByVal e As EventArgs)
        MyBase.OnDataBindingChanged(e)
    End Sub
    Protected Overrides Sub OnDataSourceChanged(ByVal e As EventArgs)
        MyBase.OnDataSourceChanged(e)
    End Sub

    ''' <summary>
    ''' Runs for each new group. It first clears the group's footer rows, so a group that is raised
    ''' again ends up with one summary row and not two.
    ''' </summary>
    Private Sub xgrid_CreateGroupSummaryRow(ByVal sender As Object, _
                                           ByVal e As Xceed.Grid.GroupAddedEventArgs)
        e.Group.FooterRows.Clear()
        Dim v_sumrow As Xceed.Grid.SummaryRow = Nothing

        For Each c As Xceed.Grid.Column In Me.Columns
            If c.DataType.FullName = GetType(Decimal).FullName _
             Or c.DataType.FullName = GetType(Double).FullName Then
                ' The summary row is created on the first numeric column only. A grid with no
                ' Decimal or Double column gets groups with no footer at all.
                If v_sumrow Is Nothing Then
                    v_sumrow = CreateSummaryRow()
                    e.Group.FooterRows.Add(v_sumrow)
                End If
                FormatSummaryCell(CType(v_sumrow.Cells.Item(c.FieldName), Xceed.Grid.SummaryCell))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Formats by column type. Decimal and Double columns get the monetary format and a minimum
    ''' width; Date columns get a day/month/year specifier; other types are left alone.
    ''' </summary>
    Public Sub FormatColumns()
        For Each col As Xceed.Grid.Column In Me.Columns
            If col.DataType.FullName = GetType(Decimal).FullName _
             Or col.DataType.FullName = GetType(Double).FullName Then
                FormatMonetaryColumn(col)
            ElseIf col.DataType.FullName = GetType(Date).FullName Then
                ' Two-digit day, then two-digit month, then four-digit year, whatever the current
                ' culture's own date order is.
                col.FormatSpecifier = "dd/MM/yyyy"
            End If
        Next
    End Sub

#Region " 'Sum' Column Footer Specific Functionality "

    ''' <summary>
    ''' Uses OutputFormat.FormatWith2Decimal as the default format; the two-argument overload does
    ''' the work.
    ''' </summary>
    Public Function FormatSummaryCell(ByVal colRef As Xceed.Grid.SummaryCell) As Xceed.Grid.SummaryCell
        Return FormatSummaryCell(colRef, OutputFormat.FormatWith2Decimal)
    End Function
    ''' <summary>
    ''' Turns the cell into a visible Sum cell with the given format. It also sets
    ''' VisibleWhenCollapsed on the parent row, so the cell must belong to a SummaryRow or the cast
    ''' throws.
    ''' </summary>
    Public Function FormatSummaryCell(ByVal colRef As Xceed.Grid.SummaryCell, ByVal format As String) As Xceed.Grid.SummaryCell
        colRef.StatFunction = Xceed.Grid.StatFunction.Sum
        colRef.Visible = True
        CType(colRef.ParentRow, Xceed.Grid.SummaryRow).VisibleWhenCollapsed = True
        colRef.FormatSpecifier = format
        Return colRef
    End Function

    ''' <summary>
    ''' Both bounds are inclusive. For example, (2, 4, row) formats cells 2, 3 and 4 of the row; a
    ''' start greater than the end formats nothing.
    ''' </summary>
    Public Sub FormatSummaryCells(ByVal startColumnIndex As Integer, _
                           ByVal endColumnIndex As Integer, _
                           ByVal summaryRow As Xceed.Grid.SummaryRow)

        For i As Integer = startColumnIndex To endColumnIndex

            Dim colRef As Xceed.Grid.SummaryCell = CType(summaryRow.Cells(i), Xceed.Grid.SummaryCell)
            If colRef Is Nothing Then
                ' A Nothing cell stops the loop with an InvalidXGridColumnException; cells
                ' formatted earlier in the range keep their new format.
                Throw New InvalidXGridColumnException(String.Format("SummaryField{0}", i))
            End If
            FormatSummaryCell(colRef)
        Next

    End Sub

#End Region

#Region " 'Monetary' Column Data Specific Functionality "

    ''' <summary>
    ''' Uses OutputFormat.FormatWith2Decimal as the default, like FormatSummaryCell.
    ''' </summary>
    Public Function FormatMonetaryColumn(ByVal colRef As Xceed.Grid.Column) As Xceed.Grid.Column
        Return FormatMonetaryColumn(colRef, OutputFormat.FormatWith2Decimal)
    End Function
    Public Function FormatMonetaryColumn(ByVal colRef As Xceed.Grid.Column, ByVal format As String) As Xceed.Grid.Column
        ' Sets a minimum width of 90: a 60-wide column grows to 90, and a 120-wide column keeps
        ' 120.
        If colRef.Width <= 90 Then
            colRef.Width = 90
        End If
        colRef.Visible = True
        colRef.FormatSpecifier = format
        Return colRef
    End Function

    ''' <summary>
    ''' Inclusive range of column indexes. Each column is also made visible by FormatMonetaryColumn,
    ''' so hidden columns in the range appear.
    ''' </summary>
    Public Sub FormatMonetaryColumns(ByVal startColumnIndex As Integer, _
                              ByVal endColumnIndex As Integer)

        For i As Integer = startColumnIndex To endColumnIndex
            Dim colRef As Xceed.Grid.Column = Me.Columns(i)
            If colRef Is Nothing Then
                ' The message holds the failing position, such as "Index3", so the caller can see
                ' where the range broke.
                Throw New InvalidXGridColumnException(String.Format("Index{0}", i))
            End If
            FormatMonetaryColumn(colRef)
        Next
    End Sub

    ''' <summary>
    ''' Depends on the Columns indexer returning Nothing for an unknown field name instead of
    ''' throwing.
    ''' </summary>
    Public Function HasColumn(ByVal fieldName As String) As Boolean
        Dim colRef As Xceed.Grid.Column = Me.Columns(fieldName)
        If colRef Is Nothing Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Same lookup as HasColumn, but a missing name becomes an InvalidXGridColumnException. The
    ''' string-based ShowColumn overloads and the menu handlers rely on this.
    ''' </summary>
    Public Function GetColumn(ByVal fieldName As String) As Xceed.Grid.Column
        Dim colRef As Xceed.Grid.Column = Me.Columns(fieldName)
        If colRef Is Nothing Then
            Throw New InvalidXGridColumnException(fieldName)
        End If
        Return colRef
    End Function

    ''' <summary>
    ''' Base overload that all other ShowColumn overloads end in: the column is made visible and
    ''' then placed at the given visible position.
    ''' </summary>
    Public Function ShowColumn(ByVal columnRef As Xceed.Grid.Column, ByVal visibleIndex As Integer) As Xceed.Grid.Column
        columnRef.Visible = True
        columnRef.VisibleIndex = visibleIndex
        Return columnRef
    End Function
    ''' <summary>
    ''' Looks the column up by field name through GetColumn, so an unknown name throws before
    ''' anything changes.
    ''' </summary>
    Public Function ShowColumn(ByVal fieldName As String, ByVal visibleIndex As Integer) As Xceed.Grid.Column

        Dim colRef As Xceed.Grid.Column = GetColumn(fieldName)
        colRef.Visible = True
        colRef.VisibleIndex = visibleIndex
        Return colRef

    End Function
    ''' <summary>
    ''' Calls the base overload and then sets the header caption.
    ''' </summary>
    Public Function ShowColumn(ByVal columnRef As Xceed.Grid.Column, ByVal visibleIndex As Integer, ByVal title As String) As Xceed.Grid.Column
        ShowColumn(columnRef, visibleIndex)
        columnRef.Title = title
        Return columnRef
    End Function
    Public Function ShowColumn(ByVal fieldName As String, ByVal visibleIndex As Integer, ByVal title As String) As Xceed.Grid.Column

        Dim colRef As Xceed.Grid.Column = GetColumn(fieldName)
        ShowColumn(colRef, visibleIndex)
        colRef.Title = title
        Return colRef

    End Function

    ''' <summary>
    ''' The third argument is an Integer here, so a call with a String title picks the title
    ''' overload and a call with a number picks this width overload.
    ''' </summary>
    Public Function ShowColumn(ByVal columnRef As Xceed.Grid.Column, ByVal visibleIndex As Integer, ByVal width As Integer) As Xceed.Grid.Column
        ShowColumn(columnRef, visibleIndex)
        columnRef.Width = width
        Return columnRef
    End Function
    Public Function ShowColumn(ByVal fieldName As String, ByVal visibleIndex As Integer, ByVal width As Integer) As Xceed.Grid.Column

        Dim colRef As Xceed.Grid.Column = GetColumn(fieldName)
        ShowColumn(colRef, visibleIndex)
        colRef.Width = width
        Return colRef

    End Function
    ''' <summary>
    ''' Combines visibility, position, caption and width; AddColumn and the editor/viewer overloads
    ''' use this one.
    ''' </summary>
    Public Function ShowColumn(ByVal columnRef As Xceed.Grid.Column, ByVal visibleIndex As Integer, ByVal title As String, ByVal width As Integer) As Xceed.Grid.Column
        ShowColumn(columnRef, visibleIndex, title)
        columnRef.Width = width
        Return columnRef
    End Function
    Public Function ShowColumn(ByVal fieldName As String, ByVal visibleIndex As Integer, ByVal title As String, ByVal width As Integer) As Xceed.Grid.Column

        Dim colRef As Xceed.Grid.Column = GetColumn(fieldName)
        ShowColumn(colRef, visibleIndex, title)
        colRef.Width = width
        Return colRef

    End Function

    ''' <summary>
    ''' Note that the width comes before the title in this overload, unlike the four-argument one it
    ''' calls. Editor and viewer are set last and replace any the column had.
    ''' </summary>
    Public Function ShowColumn(ByVal columnRef As Xceed.Grid.Column, _
                               ByVal visibleIndex As Integer, _
                               ByVal width As Integer, _
                               ByVal title As String, _
                               ByVal editor As Xceed.Grid.Editors.CellEditorManager, _
                               ByVal viewer As Xceed.Grid.Viewers.CellViewerManager) As Xceed.Grid.Column
        ShowColumn(columnRef, visibleIndex, title, width)
        columnRef.CellEditorManager = editor
        columnRef.CellViewerManager = viewer
        Return columnRef
    End Function

    ''' <summary>
    ''' By-name form of the overload above; it throws through GetColumn when the field name is
    ''' unknown.
    ''' </summary>
    Public Function ShowColumn(ByVal fieldName As String, _
                           ByVal visibleIndex As Integer, _
                           ByVal width As Integer, _
                           ByVal title As String, _
                           ByVal editor As Xceed.Grid.Editors.CellEditorManager, _
                           ByVal viewer As Xceed.Grid.Viewers.CellViewerManager) As Xceed.Grid.Column

        Dim colRef As Xceed.Grid.Column = GetColumn(fieldName)
        ShowColumn(colRef, visibleIndex, title, width)
        colRef.CellEditorManager = editor
        colRef.CellViewerManager = viewer
        Return colRef

    End Function

    ''' <summary>
    ''' canBeEdited is stored inverted: passing False makes the column ReadOnly.
    ''' </summary>
    Public Function ShowColumn(ByVal fieldName As String, _
                       ByVal visibleIndex As Integer, _
                       ByVal width As Integer, _
                       ByVal title As String, _
                       ByVal canBeSorted As Boolean, _
                       ByVal canBeEdited As Boolean) As Xceed.Grid.Column

        Dim colRef As Xceed.Grid.Column = GetColumn(fieldName)
        ShowColumn(colRef, visibleIndex, title, width)
        colRef.CanBeSorted = canBeSorted
        colRef.ReadOnly = Not canBeEdited
        Return colRef

    End Function

    ''' <summary>
    ''' Private form without a width. The viewer is set before the editor here, and the column keeps
    ''' its current width.
    ''' </summary>
    Private Function ShowColumn(ByVal columnRef As Xceed.Grid.Column, _
                                ByVal visibleIndex As Integer, _
                                ByVal title As String, _
                                ByVal editor As Xceed.Grid.Editors.CellEditorManager, _
                                ByVal viewer As Xceed.Grid.Viewers.CellViewerManager) As Xceed.Grid.Column
        ShowColumn(columnRef, visibleIndex, title)
        columnRef.CellViewerManager = viewer
        columnRef.CellEditorManager = editor
        Return columnRef
    End Function

    ''' <summary>
    ''' By-name form of the private editor/viewer overload; an unknown field name throws through
    ''' GetColumn.
    ''' </summary>
    Private Function ShowColumn(ByVal fieldName As String, _
                           ByVal visibleIndex As Integer, _
                           ByVal title As String, _
                           ByVal editor As Xceed.Grid.Editors.CellEditorManager, _
                           ByVal viewer As Xceed.Grid.Viewers.CellViewerManager) As Xceed.Grid.Column

        Dim colRef As Xceed.Grid.Column = GetColumn(fieldName)
        ShowColumn(colRef, visibleIndex, title)
        colRef.CellViewerManager = viewer
        colRef.CellEditorManager = editor
        Return colRef

    End Function

    ''' <summary>
    ''' Private form without a width that also sets sorting and edit permission, with the edit flag
    ''' stored inverted into ReadOnly.
    ''' </summary>
    Private Function ShowColumn(ByVal fieldName As String, _
                           ByVal visibleIndex As Integer, _
                           ByVal title As String, _
                           ByVal canBeSorted As Boolean, _
                           ByVal canBeEdited As Boolean) As Xceed.Grid.Column


        Dim colRef As Xceed.Grid.Column = GetColumn(fieldName)
        ShowColumn(colRef, visibleIndex, title)
        colRef.CanBeSorted = canBeSorted
        colRef.ReadOnly = Not canBeEdited
        Return colRef

    End Function

    ''' <summary>
    ''' Creates an unbound column of the given type, adds it to the grid, then places, titles and
    ''' sizes it. Adding it first means the column is in the grid when its visible position is set.
    ''' </summary>
    Public Function AddColumn(ByVal fieldName As String, ByVal dataType As System.Type, ByVal visibleIndex As Integer, ByVal width As Integer, ByVal title As String) As Xceed.Grid.Column
        Dim colRef As New Xceed.Grid.Column(fieldName, dataType)
        Me.Columns.Add(colRef)
        ShowColumn(colRef, visibleIndex, title, width)
        Return colRef
    End Function

    ''' <summary>
    ''' String-typed form. Columns made this way are not touched by FormatColumns and get no Sum
    ''' cell.
    ''' </summary>
    Public Function AddColumn(ByVal fieldName As String, ByVal visibleIndex As Integer, ByVal width As Integer, ByVal title As String) As Xceed.Grid.Column
        Dim colRef As New Xceed.Grid.Column(fieldName, GetType(String))
        Me.Columns.Add(colRef)
        ShowColumn(colRef, visibleIndex, title, width)
        Return colRef
    End Function

    ''' <summary>
    ''' Double-typed, so FormatColumns treats it as monetary and the SummaryRow and group summary
    ''' logic give it a Sum cell.
    ''' </summary>
    Public Function AddNumberColumn(ByVal fieldName As String, ByVal visibleIndex As Integer, ByVal width As Integer, ByVal title As String) As Xceed.Grid.Column
        Dim colRef As New Xceed.Grid.Column(fieldName, GetType(Double))
        Me.Columns.Add(colRef)
        ShowColumn(colRef, visibleIndex, title, width)
        Return colRef
    End Function

    ''' <summary>
    ''' Builds on the five-argument AddColumn and then applies the sorting and edit flags, with
    ''' canBeEdited stored inverted into ReadOnly.
    ''' </summary>
    Public Function AddColumn(ByVal fieldName As String, ByVal dataType As System.Type, ByVal visibleIndex As Integer, ByVal width As Integer, ByVal title As String, ByVal canBeSorted As Boolean, ByVal canBeEdited As Boolean) As Xceed.Grid.Column
        Dim colRef As Xceed.Grid.Column = AddColumn(fieldName, dataType, visibleIndex, width, title)
        colRef.CanBeSorted = canBeSorted
        colRef.ReadOnly = Not canBeEdited
        Return colRef
    End Function

    Public Sub CancelCurrentEdit()

        ' Does nothing when there is no current row, when it is not exactly a DataRow, or when
        ' that row is not being edited.
        If IsCurrentRowDataRow() _
              AndAlso CType(CurrentRow, Xceed.Grid.DataRow).IsBeingEdited Then
            CType(CurrentRow, Xceed.Grid.DataRow).CancelEdit()
        End If

    End Sub
    ''' <summary>
    ''' Adds the Boolean checkbox column first in the visible order, 20 wide, with no title, and not
    ''' sortable or groupable. The selectAllRows flag is the starting check state for rows added
    ''' from now on.
    ''' </summary>
    Public Function AddRowSelectorColumn(ByVal selectAllRows As Boolean) As Xceed.Grid.Column
        Dim colRef As New Xceed.Grid.Column(RowSelectorColumnName, GetType(Boolean))
        _selectAllRows = selectAllRows
        colRef.Width = 20
        colRef.Visible = True
        colRef.CanBeSorted = False
        colRef.CanBeGrouped = False
        colRef.VisibleIndex = 0
        colRef.ReadOnly = False
        colRef.Title = ""
        Me.Columns.Add(colRef)
        ' Hooked with remove-then-add so calling this again does not set each new row's checkbox
        ' twice. The handler throws if the checkbox column is missing.
        RemoveHandler MyBase.AddingDataRow, AddressOf SelectDeselectRowSelector
        AddHandler MyBase.AddingDataRow, AddressOf SelectDeselectRowSelector
        Return colRef
    End Function


    Public Function AttachComboBoxEditor(ByVal sourceColumn As Xceed.Grid.Column, _
                                         ByVal dataSource As Object, _
                                         ByVal valueMember As String, _
                                         ByVal displayFormat As String) As Xceed.Grid.Editors.ComboBoxEditor

        ' The drop-down is as wide as the column and 200 high; a column 120 wide gives a 120 by
        ' 200 list.
        Return AttachComboBoxEditor(sourceColumn, dataSource, valueMember, displayFormat, New System.Drawing.Size(sourceColumn.Width, 200))
    End Function
    ''' <summary>
    ''' Sets a combo editor and a matching combo viewer on one cell instead of a whole column, so
    ''' only that cell shows the list. The drop-down is a fixed 150 by 150.
    ''' </summary>
    Public Sub AttachComboBoxEditorAndViewer(ByVal dataCell As Xceed.Grid.DataCell, _
                                             ByVal dataSource As Object, _
                                             ByVal valueMember As String, _
                                             ByVal displayFormat As String)

        Dim comboEditor As New Xceed.Grid.Editors.ComboBoxEditor(dataSource, "", valueMember, displayFormat)
        Dim dropDwn As Xceed.Grid.GridControl = comboEditor.TemplateControl.DropDownControl
        Dim borderStyle As System.Windows.Forms.BorderStyle = dropDwn.BorderStyle

        'Set its color scheme to be the same as the grid
        dropDwn.InactiveSelectionBackColor = dropDwn.SelectionBackColor
        dropDwn.InactiveSelectionForeColor = dropDwn.SelectionForeColor

        'Restore the border style because it gets changed when its color scheme is reassigned
        dropDwn.BorderStyle = borderStyle

        'Set the drop down size
        comboEditor.TemplateControl.DropDownSize = New System.Drawing.Size(150, 150)

        ' Editor and viewer are built from the same data source, value member and display format,
        ' so the value shown matches the value picked.
        dataCell.CellEditorManager = comboEditor

        dataCell.CellViewerManager = New Xceed.Grid.Viewers.ComboBoxViewer(dataSource, "", valueMember, displayFormat)

    End Sub

    ''' <summary>
    ''' Sets only the editor. Without AttachComboBoxViewer, the cell shows its raw value until
    ''' editing starts.
    ''' </summary>
    Public Function AttachComboBoxEditor(ByVal sourceColumn As Xceed.Grid.Column, _
                                        ByVal dataSource As Object, _
                                        ByVal valueMember As String, _
                                        ByVal displayFormat As String, _
                                        ByVal editorSize As System.Drawing.Size) As Xceed.Grid.Editors.ComboBoxEditor

        Dim cbx As New Xceed.Grid.Editors.ComboBoxEditor(dataSource, "", valueMember, displayFormat)
        ' The editor is assigned before the drop-down size is set, because the size is reached
        ' through the column's CellEditorManager.
        sourceColumn.CellEditorManager = cbx

        'Set the drop down size

        CType(sourceColumn.CellEditorManager.TemplateControl, Xceed.Editors.WinComboBox).DropDownSize = editorSize

        Return cbx

    End Function


    ''' <summary>
    ''' Viewer counterpart of AttachComboBoxEditor; for the display to match, pass the same data
    ''' source, value member and format.
    ''' </summary>
    Public Function AttachComboBoxViewer(ByVal sourceColumn As Xceed.Grid.Column, _
                                        ByVal dataSource As Object, _
                                        ByVal valueMember As String, _
                                        ByVal displayFormat As String) As Xceed.Grid.Viewers.ComboBoxViewer

        Dim cbx As New Xceed.Grid.Viewers.ComboBoxViewer(dataSource, "", valueMember, displayFormat)
        sourceColumn.CellViewerManager = cbx
        Return cbx

    End Function
    ''' <summary>
    ''' The one WinButton instance is used by both the editor and the viewer and is also returned,
    ''' so the caller can subscribe to its events.
    ''' </summary>
    Public Function AttachButtonColumn(ByVal sourceColumn As Xceed.Grid.Column, ByVal title As String) As Xceed.Editors.WinButton

        Dim btn As New Xceed.Editors.WinButton(title)
        ' The button is as wide as the whole grid, not the column; the overload below takes an
        ' explicit width.
        btn.Width = Me.Width

        Dim buttonEditor As New Xceed.Grid.Editors.CellEditorManager(btn, "", True, True)
        Dim buttonViewer As New Xceed.Grid.Viewers.CellViewerManager(btn, "")
        sourceColumn.CellEditorManager = buttonEditor
        sourceColumn.CellViewerManager = buttonViewer
        Return btn

    End Function
    ''' <summary>
    ''' Same as the overload above, but the button width is given by the caller.
    ''' </summary>
    Public Function AttachButtonColumn(ByVal sourceColumn As Xceed.Grid.Column, ByVal title As String, ByVal width As Integer) As Xceed.Editors.WinButton

        Dim btn As New Xceed.Editors.WinButton(title)
        btn.Width = width

        Dim buttonEditor As New Xceed.Grid.Editors.CellEditorManager(btn, "", True, True)
        Dim buttonViewer As New Xceed.Grid.Viewers.CellViewerManager(btn, "")
        sourceColumn.CellEditorManager = buttonEditor
        sourceColumn.CellViewerManager = buttonViewer
        Return btn

    End Function
    ''' <summary>
    ''' The link label is as wide as the column, and the viewer displays its Text property. The
    ''' label is returned for the caller to wire its events.
    ''' </summary>
    Public Function AttachLinkLabelColumn(ByVal sourceColumn As Xceed.Grid.Column, ByVal title As String) As LinkLabel

        Dim LinkLbl As New LinkLabel
        LinkLbl.Width = sourceColumn.Width
        LinkLbl.Text = title
        ' The column is made writable so its editor can open when the cell is clicked.
        sourceColumn.ReadOnly = False
        Dim linkLabelEditor As New LinkEditorManager(LinkLbl)
        Dim linkLabelViewer As New Xceed.Grid.Viewers.CellViewerManager(LinkLbl, "Text")
        sourceColumn.CellEditorManager = linkLabelEditor
        sourceColumn.CellViewerManager = linkLabelViewer
        Return LinkLbl

    End Function

    ''' <summary>
    ''' Repeated calls are harmless. An existing column with that name is returned unchanged,
    ''' without its title, width or button being reapplied.
    ''' </summary>
    Public Function AddButtonColumn(ByVal fieldName As String, ByVal title As String, ByVal visibleIndex As Integer, ByVal width As Integer) As Xceed.Grid.Column

        If HasColumn(fieldName) Then Return GetColumn(fieldName)

        ' Typed as Object with an empty header caption; the button text comes from the title
        ' argument instead.
        Dim colRef As Xceed.Grid.Column = AddColumn(fieldName, GetType(Object), visibleIndex, width, "")

        Dim btn As New Xceed.Editors.WinButton(title)
        btn.Width = width

        Dim buttonEditor As New Xceed.Grid.Editors.CellEditorManager(btn, "", True, True)
        Dim buttonViewer As New Xceed.Grid.Viewers.CellViewerManager(btn, "")
        colRef.CellEditorManager = buttonEditor
        colRef.CellViewerManager = buttonViewer
        Return colRef

    End Function
    ''' <summary>
    ''' Adds a 30-wide, read-only, non-sortable and non-groupable Image column at the given
    ''' position, under the fixed name ImageColumnName.
    ''' </summary>
    Public Function AddImageColumn(ByVal visibleIndex As Integer) As Xceed.Grid.Column
        Dim colRef As New Xceed.Grid.Column(ImageColumnName, GetType(System.Drawing.Image))
        colRef.Width = 30
        colRef.Visible = True
        colRef.CanBeSorted = False
        colRef.CanBeGrouped = False
        colRef.VisibleIndex = visibleIndex
        colRef.ReadOnly = True
        colRef.Title = ""
        Me.Columns.Add(colRef)
        Return colRef
    End Function

    ''' <summary>
    ''' Used as the delegate installed by DefaultRowDeletionHandling.
    ''' </summary>
    Private Sub xgrid_DeleteRow(ByVal sender As Object, ByVal e As DeleteRowEventArgs)
        ' Leaving Handled False makes the Delete key path remove the selected row.
        e.Handled = False
    End Sub

#End Region

#Region " Xgrid Data Cell Related Methods "

    ''' <summary>
    ''' Reads the raw value from the current row. It returns Nothing when no row is current or the
    ''' current row is not exactly a DataRow.
    ''' </summary>
    Public Function GetCellValue(ByVal fieldName As String) As Object

        If IsCurrentRowDataRow() Then
            Return CType(CurrentRow, Xceed.Grid.DataRow).Cells(fieldName).Value
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns String.Empty when there is no data row current; otherwise the row-level overload
    ''' does the conversion.
    ''' </summary>
    Public Function GetCellValueAsString(ByVal fieldName As String) As String

        If IsCurrentRowDataRow() Then
            Return GetCellValueAsString(fieldName, CType(CurrentRow, Xceed.Grid.DataRow))
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' With no data row current this returns -1, while the row-level overload returns 0 for a
    ''' Nothing cell, so -1 signals that no row was available.
    ''' </summary>
    Public Function GetCellValueAsLong(ByVal fieldName As String) As Long

        If IsCurrentRowDataRow() Then
            Return GetCellValueAsLong(fieldName, CType(CurrentRow, Xceed.Grid.DataRow))
        End If
        Return -1
    End Function
    ''' <summary>
    ''' AndAlso short-circuits, so with no data row current the result is False and the cell is
    ''' never read.
    ''' </summary>
    Public Function GetCellValueAsBoolean(ByVal fieldName As String) As Boolean
        Return IsCurrentRowDataRow() AndAlso GetCellValueAsBoolean(fieldName, CType(CurrentRow, Xceed.Grid.DataRow))
    End Function
    ''' <summary>
    ''' Returns Decimal.Zero when no data row is current, so callers can't tell that apart from a
    ''' real zero.
    ''' </summary>
    Public Function GetCellValueAsDecimal(ByVal fieldName As String) As Decimal

        If IsCurrentRowDataRow() Then
            Return GetCellValueAsDecimal(fieldName, CType(CurrentRow, Xceed.Grid.DataRow))
        End If
        Return Decimal.Zero
    End Function

    Public Function GetCellValueAsDouble(ByVal fieldName As String) As Double

        If IsCurrentRowDataRow() Then
            Return GetCellValueAsDouble(fieldName, CType(CurrentRow, Xceed.Grid.DataRow))
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Returns MyDateTime.MinValue when no data row is current. A failed conversion is rethrown
    ''' with the raw cell value in its message.
    ''' </summary>
    Public Function GetCellValueAsDate(ByVal fieldName As String) As Date

        Try
            If IsCurrentRowDataRow() Then
                Return GetCellValueAsDate(fieldName, CType(CurrentRow, Xceed.Grid.DataRow))
            End If
            Return MyDateTime.MinValue
        Catch ex As Exception
            Throw New Exception(String.Format("Unable to convert cell value {0} to Date Type. Method:GetCellValueAsDate", CType(CurrentRow, Xceed.Grid.DataRow).Cells(fieldName).Value))
        End Try

    End Function

    ''' <summary>
    ''' A Nothing cell gives MyDateTime.MinValue. Any other value goes through CDate, and a failed
    ''' conversion becomes a plain Exception that quotes the value.
    ''' </summary>
    Public Function GetCellValueAsDate(ByVal fieldName As String, ByVal dataRow As Xceed.Grid.DataRow) As Date
        Try
            If dataRow.Cells(fieldName).Value Is Nothing Then
                Return MyDateTime.MinValue
            End If
            ' CDate parses text with the current culture, so the same text can give different
            ' dates, or fail, on machines with different regional settings.
            Return CDate(dataRow.Cells(fieldName).Value)
        Catch ex As Exception
            Throw New Exception(String.Format("Unable to convert cell value {0} to Date Type. Method:GetCellValueAsDate", dataRow.Cells(fieldName).Value))
        End Try

    End Function

    ''' <summary>
    ''' A Nothing cell gives String.Empty; anything else gives its ToString text.
    ''' </summary>
    Public Function GetCellValueAsString(ByVal fieldName As String, ByVal dataRow As Xceed.Grid.DataRow) As String

        Try
            If dataRow.Cells(fieldName).Value Is Nothing Then
                Return String.Empty
            End If
            Return dataRow.Cells(fieldName).Value.ToString
        Catch ex As Exception
            Throw New Exception(String.Format("Unable to convert cell value {0} to String Type. Method:GetCellValueAsString", dataRow.Cells(fieldName).Value))
        End Try

    End Function

    ''' <summary>
    ''' A Nothing cell gives False. Only values CBool accepts (True/False text, numbers, Booleans)
    ''' convert; text such as "yes" throws.
    ''' </summary>
    Public Function GetCellValueAsBoolean(ByVal fieldName As String, ByVal dataRow As Xceed.Grid.DataRow) As Boolean

        Try
            If dataRow.Cells(fieldName).Value Is Nothing Then
                Return False
            End If
            ' CBool treats any nonzero number as True, so a cell holding 2 reads as True.
            Return CBool(dataRow.Cells(fieldName).Value)
        Catch ex As Exception
            Throw New Exception(String.Format("Unable to convert cell value {0} to Boolean Type. Method:GetCellValueAsBoolean", dataRow.Cells(fieldName).Value))
        End Try

    End Function

    ''' <summary>
    ''' A Nothing cell gives Decimal.Zero. DBNull is not Nothing, so a DBNull value goes to CDec,
    ''' fails, and is wrapped with its text in the message.
    ''' </summary>
    Public Function GetCellValueAsDecimal(ByVal fieldName As String, ByVal dataRow As Xceed.Grid.DataRow) As Decimal

        Try
            If dataRow.Cells(fieldName).Value Is Nothing Then
                Return Decimal.Zero
            End If
            Return CDec(dataRow.Cells(fieldName).Value)
        Catch ex As Exception
            Throw New Exception(String.Format("Unable to convert cell value {0} to Decimal Type. Method:GetCellValueAsDecimal", dataRow.Cells(fieldName).Value))
        End Try

    End Function

    ''' <summary>
    ''' Same pattern as the Decimal reader: Nothing gives 0, and a failed CDbl conversion becomes an
    ''' Exception quoting the value.
    ''' </summary>
    Public Function GetCellValueAsDouble(ByVal fieldName As String, ByVal dataRow As Xceed.Grid.DataRow) As Double

        Try
            If dataRow.Cells(fieldName).Value Is Nothing Then
                Return 0
            End If
            Return CDbl(dataRow.Cells(fieldName).Value)
        Catch ex As Exception
            Throw New Exception(String.Format("Unable to convert cell value {0} to Double Type. Method:GetCellValueAsDouble", dataRow.Cells(fieldName).Value))
        End Try

    End Function

    ''' <summary>
    ''' A Nothing cell gives 0, which differs from the -1 the current-row overload returns when no
    ''' data row exists.
    ''' </summary>
    Public Function GetCellValueAsLong(ByVal fieldName As String, ByVal dataRow As Xceed.Grid.DataRow) As Long

        Try
            If dataRow.Cells(fieldName).Value Is Nothing Then
                Return 0
            End If
            ' CLng rounds halves to even, so 2.5 reads as 2 and 3.5 as 4, and text such as "12"
            ' converts to 12.
            Return CLng(dataRow.Cells(fieldName).Value)
        Catch ex As Exception
            Throw New Exception(String.Format("Unable to convert cell value {0} to Long Type. Method:GetCellValueAsLong", dataRow.Cells(fieldName).Value))
        End Try

    End Function

    ''' <summary>
    ''' Has no current-row form. Nothing gives 0, and CInt applies the same half-to-even rounding as
    ''' CLng.
    ''' </summary>
    Public Function GetCellValueAsInteger(ByVal fieldName As String, ByVal dataRow As Xceed.Grid.DataRow) As Integer

        Try
            If dataRow.Cells(fieldName).Value Is Nothing Then
                Return 0
            End If
            Return CInt(dataRow.Cells(fieldName).Value)
        Catch ex As Exception
            Throw New Exception(String.Format("Unable to convert cell value {0} to Integer Type. Method:GetCellValueAsInteger", dataRow.Cells(fieldName).Value))
        End Try

    End Function

    ''' <summary>
    ''' No conversion or guard: an unknown field name or a Nothing row fails inside the cell lookup.
    ''' </summary>
    Public Function GetCellValue(ByVal fieldName As String, ByVal dataRow As Xceed.Grid.DataRow) As Object
        Return dataRow.Cells(fieldName).Value
    End Function

    ''' <summary>
    ''' Commits every data row that is still in edit mode, such as before saving or exporting, so
    ''' pending edits are written.
    ''' </summary>
    Public Sub EndEdits()
        For Each dr As Xceed.Grid.DataRow In DataRows
            If dr.IsBeingEdited Then
                dr.EndEdit()
            End If
        Next
    End Sub
#End Region

#Region " Row Ordering Related Methods "


    ''' <summary>
    ''' Sets up manual ordering: a hidden Integer column is added and becomes the sort key, and each
    ''' row added afterwards is numbered with its index. MoveRowsUp and MoveRowsDown need this call
    ''' first.
    ''' </summary>
    Public Sub EnableRowOrdering()

        Dim colRows As New Xceed.Grid.Column(SortColumnName, GetType(Integer))
        colRows.Visible = False
        Me.Columns.Add(colRows)
        ' Sorting on the hidden column makes the displayed order follow the numbers that the move
        ' methods exchange.
        Me.SortedColumns.Add(colRows)
        ' InitializeSortColumn seeds each new row with its index. Remove-then-add keeps one
        ' subscription if this method is called again.
        RemoveHandler MyBase.AddingDataRow, AddressOf InitializeSortColumn
        AddHandler MyBase.AddingDataRow, AddressOf InitializeSortColumn
    End Sub

    ''' <summary>
    ''' Exchanges the current row's sort number with the row just above it in sorted order, so the
    ''' two rows trade places.
    ''' </summary>
    Public Sub MoveRowsUp()

        If Not IsCurrentRowDataRow() Then
            ' Without a current data row, the user gets a message and nothing changes.
            MyMessageBox.Show("You do not have any rows selected to perform this operation")
            Exit Sub
        End If

        ' Checks that EnableRowOrdering has run; a missing sort column turns into an exception
        ' saying so.
        Try
            Dim col As Xceed.Grid.Column = GetColumn(SortColumnName)
        Catch ex As Exception
            Throw New Exception("An attempt was made to move rows without EnableRowOrdering() being called on the grid")
        End Try

        Dim row As Xceed.Grid.DataRow = CType(CurrentRow, Xceed.Grid.DataRow)
        ' Positions come from the sorted list of data rows, which is the order the user sees, not
        ' the order rows were added.
        Dim rowlist As Xceed.Grid.Collections.ReadOnlyDataRowList = GetSortedDataRows(False)
        Dim index As Integer = rowlist.IndexOf(row)
        ' Index 0 is the top row, so nothing moves. Example: a row with sort value 3 under a row
        ' with value 2 swaps to 2, and the other row gets 3.
        If index > 0 Then

            Dim rowAbove As Xceed.Grid.DataRow = rowlist.Item(index - 1)
            ' Sorting is dropped while the two values are written and added back afterwards, so
            ' the new order is applied once, after both rows hold their new numbers.
            SortedColumns.Clear()
            Dim tempval As Integer = CInt(rowAbove.Cells(SortColumnName).Value)
            rowAbove.Cells(SortColumnName).Value = row.Cells(SortColumnName).Value
            row.Cells(SortColumnName).Value = tempval
            SortedColumns.Add(SortColumnName)
            ' The moved row is made current and the only selected row again, then scrolled into
            ' view, so repeated clicks keep moving the same row.
            CurrentRow = row
            SelectedRows.Clear()
            SelectedRows.Add(row)
            row.BringIntoView()
        End If
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Mirror of MoveRowsUp: exchanges the current row's sort number with the row just below it.
    ''' </summary>
    Public Sub MoveRowsDown()

        If Not IsCurrentRowDataRow() Then
            MyMessageBox.Show("You do not have any rows selected to perform this operation")
            Exit Sub
        End If

        Try
            Dim col As Xceed.Grid.Column = GetColumn(SortColumnName)
        Catch ex As Exception
            Throw New Exception("An attempt was made to move rows without EnableRowOrdering() being called on the grid")
        End Try

        Dim row As Xceed.Grid.DataRow = CType(CurrentRow, Xceed.Grid.DataRow)
        Dim rowlist As Xceed.Grid.Collections.ReadOnlyDataRowList = GetSortedDataRows(False)
        Dim index As Integer = rowlist.IndexOf(row)

        ' The last row cannot move down. With 5 rows, index 4 fails the Count - 1 check and
        ' nothing changes, though focus still returns to the grid.
        If index >= 0 And index < rowlist.Count - 1 Then
            Dim rowAtIndexPlus1 As Xceed.Grid.DataRow = rowlist.Item(index + 1)
            SortedColumns.Clear()
            Dim tempval As Integer = CInt(rowAtIndexPlus1.Cells(SortColumnName).Value)
            rowAtIndexPlus1.Cells(SortColumnName).Value = row.Cells(SortColumnName).Value
            row.Cells(SortColumnName).Value = tempval
            SortedColumns.Add(SortColumnName)
            CurrentRow = row
            SelectedRows.Clear()
            SelectedRows.Add(row)
            row.BringIntoView()
        End If

        Me.Focus()
    End Sub

#End Region

#Region " Xgrid Visible Column Related Methods "

    ''' <summary>
    ''' Hides every column, including the checkbox, image and sort columns. Callers then show only
    ''' the ones they want, often through ShowColumn.
    ''' </summary>
    Public Sub HideAllColumns()

        For Each col As Xceed.Grid.Column In Me.Columns
            col.Visible = False
        Next
    End Sub

    ''' <summary>
    ''' An unknown field name throws through GetColumn.
    ''' </summary>
    Public Sub HideColumn(ByVal fieldName As String)

        GetColumn(fieldName).Visible = False
    End Sub

    ''' <summary>
    ''' Hides every column whose VisibleIndex equals the argument, so it can hide none, one or
    ''' several columns.
    ''' </summary>
    Public Sub HideColumn(ByVal visibleIndex As Integer)

        For Each col As Xceed.Grid.Column In Me.Columns
            If col.VisibleIndex = visibleIndex Then
                col.Visible = False
            End If
        Next
    End Sub

#End Region

#Region " Xgrid Column Width Related Methods "

    ''' <summary>
    ''' Sets each column, hidden ones included, to the width the grid reports it needs for its
    ''' content.
    ''' </summary>
    Public Sub SetColumnFittedWidth()
        For Each col As Xceed.Grid.Column In Me.Columns
            col.Width = col.GetFittedWidth()
        Next
    End Sub
#End Region

#Region " Xgrid Value Related Methods "

    ''' <summary>
    ''' Returns True when CInt can convert the cell value. On failure it sets the cell's error text
    ''' and the function ends with the Boolean default False. A success does not clear an earlier
    ''' error text.
    ''' </summary>
    Public Function IsNumericValue(ByVal cell As Xceed.Grid.Cell) As Boolean

        Try
            ' CInt rounds, so "1.5" passes as numeric while "abc" fails.
            Dim numvalue As Integer = CInt(cell.Value)
            Return True
        Catch ex As Exception
            cell.ErrorDescription = "Value has to be numeric"
        End Try

    End Function
    ''' <summary>
    ''' Checks the value argument, not the cell's own value. Zero or a negative number returns False
    ''' without setting an error text; only a failed conversion sets the message on the cell.
    ''' </summary>
    Public Function IsValueGreaterThanZero(ByVal cell As Xceed.Grid.Cell, _
                                           ByVal value As Object) As Boolean

        Try
            Dim numvalue As Integer = CInt(value)
            If numvalue > 0 Then
                Return True
            End If
        Catch ex As Exception
            cell.ErrorDescription = "Value has to be greater than zero"
        End Try

    End Function

    ''' <summary>
    ''' Compares exact types, so a row of any class derived from DataRow counts as not a data row.
    ''' </summary>
    Public Function IsCurrentRowDataRow() As Boolean
        If CurrentRow Is Nothing Then Return False
        If CurrentRow.GetType Is GetType(Xceed.Grid.DataRow) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Looks only at the first selected row, matching the Delete key path, which deletes only
    ''' SelectedRows.Item(0).
    ''' </summary>
    Public Function IsSelectedRowDataRow() As Boolean
        If SelectedRows.Count = 0 Then Return False
        If SelectedRows.Item(0).GetType Is GetType(Xceed.Grid.DataRow) Then
            Return True
        End If
        Return False
    End Function
#End Region

#Region " Xgrid It's Checkbox Selector Related Methods "

    ''' <summary>
    ''' Any failure reading or converting the checkbox value, such as a missing column, is swallowed
    ''' and the row reads as unchecked.
    ''' </summary>
    Public Function IsRowSelectorRowChecked(ByVal row As Xceed.Grid.DataRow) As Boolean
        Dim value As Boolean
        Try
            value = CType(row.Cells(RowSelectorColumnName).Value, Boolean)
        Catch ex As Exception
        End Try
        Return value
    End Function

    ''' <summary>
    ''' Returns True at the first checked row. Without one, the function ends with the Boolean
    ''' default False; a Nothing cell value converts to False.
    ''' </summary>
    Public Function IsAnyRowSelectorRowChecked() As Boolean
        For Each row As Xceed.Grid.DataRow In Me.DataRows
            If CType(row.Cells(RowSelectorColumnName).Value, Boolean) Then
                Return True
            End If
        Next
    End Function

    ''' <summary>
    ''' Sets every writable checkbox to the given state. It throws at once when the checkbox column
    ''' was never added.
    ''' </summary>
    Public Sub ToggleRowSelector(ByVal checked As Boolean)
        If Not HasColumn(XGridControl.RowSelectorColumnName) Then
            Throw New Exception("ToggleRowSelector() call failed because the grid has no row selector column added")
        End If

        For Each row As Xceed.Grid.DataRow In DataRows
            ' Rows whose checkbox cell is read-only are skipped without raising the event.
            If CType(row.Cells(RowSelectorColumnName), Xceed.Grid.Cell).ReadOnly Then
                Continue For
            End If
            Dim e As New RowSelectorCheckStateChangeEventArgs(row)
            e.Checked = checked
            e.Handled = False
            ' Raised before the value is written, so a handler can refuse the change for a row or
            ' alter e.Checked.
            RaiseEvent RowSelectorCheckStateChanged(Me, e)
            If Not e.Handled Then
                CType(row.Cells(RowSelectorColumnName), Xceed.Grid.Cell).Value = e.Checked
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns an ArrayList of row Index values, in DataRows order, for every row whose checkbox is
    ''' checked.
    ''' </summary>
    Public Function GetAllCheckedRowIndexList() As ArrayList
        Dim list As New ArrayList
        For Each row As Xceed.Grid.DataRow In Me.DataRows
            If CType(row.Cells(RowSelectorColumnName).Value, Boolean) Then
                list.Add(row.Index)
            End If
        Next
        Return list
    End Function

#End Region

#Region " Xgrid Scrollbar related methods "

    ''' <summary>
    ''' This method is used in confirm message boxes and hence is made public.
    ''' If the user decides to cancel out of the messagebox, then the grid has to
    ''' stop showing this row, and move on to the previous row. Because, the last row
    ''' would be in "Edit Mode" and would show. To handle this, I just remove the row
    ''' which was being edited. This seemed to put the horizontal scroll bar in place.
    ''' RemoveCurrentRow doesn't really remove any data, because there is no data
    ''' in that row anyway.
    ''' </summary>
    Public Sub RemoveCurrentRow()
        Try
            ' A missing or non-DataRow current row makes the cast fail, and the failure is shown
            ' in an error box instead of being thrown.
            DataRows.RemoveAt(CType(CurrentRow, Xceed.Grid.DataRow).Index)
        Catch ex As Exception
            MyMessageBox.ErrorBox(String.Format("Unable to delete the current row. {0}", ex.Message))
        End Try
    End Sub

#End Region

#Region " Xgrid Export Related Methods "

    ''' <summary>
    ''' Writes the PDF to the application's folder.
    ''' </summary>
    Public Sub ExportToPdf()
        ExportToPdf(My.Application.Info.DirectoryPath)
    End Sub

    ''' <summary>
    ''' Builds a report from this grid with a bold page header: grid title on the left, page number
    ''' and date-time on the right. It exports to a randomly named .pdf file in dirPath and opens
    ''' it.
    ''' </summary>
    Public Sub ExportToPdf(ByVal dirPath As String)

        Dim reportRef As New Xceed.Grid.Reporting.Report(Me)
        reportRef.CreatePrintDocument().DefaultPageSettings.Landscape = True
        reportRef.ReportStyleSheet.PageHeader.BottomBorder.Thickness = ReportLineThickness.OnePoint
        reportRef.ReportStyleSheet.PageHeader.BottomMargin = 5
        ' The report style borrows the control's font when it has none, because the header font on
        ' the next line needs its font family.
        If Me.ReportStyle.Font Is Nothing Then
            Me.ReportStyle.Font = Me.Font
        End If
        reportRef.ReportStyleSheet.PageHeader.Font = New Font(Me.ReportStyle.Font.FontFamily, 12.0F, FontStyle.Bold)
        ' %Title%, %Page% and %DateTime% are report placeholders; format=000 pads page numbers, so
        ' page 7 prints as 007.
        reportRef.ReportStyleSheet.PageHeader.LeftElement.TextFormat = "%Title%"
        reportRef.ReportStyleSheet.PageHeader.RightElement.TextFormat _
                                    = "Page : %Page format=000%" + Environment.NewLine + _
                                      "Date : %DateTime format=g%"

        ' GetRandomFileName yields a random name with its own extension; ChangeExtension swaps
        ' that for .pdf, so each export gets a new file.
        Dim strFile As String = System.IO.Path.GetRandomFileName()
        strFile = System.IO.Path.ChangeExtension(strFile, ".pdf")
        Dim fullPath As String

        ' Adds a backslash only when dirPath lacks one: "out" and "out\" both give "out\name.pdf".
        If dirPath.EndsWith("\") Then
            fullPath = String.Format("{0}{1}", dirPath, strFile)
        Else
            fullPath = String.Format("{0}\{1}", dirPath, strFile)
        End If

        ' Writes the PDF file that the next line opens.
        reportRef.Export(fullPath, Xceed.Grid.Reporting.ExportFormat.Pdf _
                         , True, True)

        ' Opens the file with the program registered for its extension.
        MyApplication.StartExternalAppForFile(fullPath)

    End Sub

    ''' <summary>
    ''' Writes the export to the application's folder.
    ''' </summary>
    Public Sub ExportToExcel()
        ExportToExcel(My.Application.Info.DirectoryPath)
    End Sub

    ''' <summary>
    ''' Exports to a randomly named .xml file in dirPath with a fresh ExcelExporter, then opens it.
    ''' </summary>
    Public Sub ExportToExcel(ByVal dirPath As String)

        Dim strFile As String = System.IO.Path.GetRandomFileName()
        strFile = System.IO.Path.ChangeExtension(strFile, ".xml")
        Dim fullPath As String

        If dirPath.EndsWith("\") Then
            fullPath = String.Format("{0}{1}", dirPath, strFile)
        Else
            fullPath = String.Format("{0}\{1}", dirPath, strFile)
        End If

        Dim xlsprtr As New Xceed.Grid.Exporting.ExcelExporter
        ' FormattedText exports the text as shown in the grid, so the monetary and date format
        ' specifiers carry over.
        xlsprtr.CellDataFormat = Xceed.Grid.Exporting.CellDataFormat.FormattedText
        xlsprtr.Export(Me, fullPath)

        MyApplication.StartExternalAppForFile(fullPath)

    End Sub

    ''' <summary>
    ''' Uses the caller's configured exporter. The path is always built from the application folder
    ''' with a backslash, and ChangeExtension then replaces the random extension with .xml.
    ''' </summary>
    Public Sub ExportToExcel(ByVal exporter As Xceed.Grid.Exporting.ExcelExporter)
        Dim strFile As String = System.IO.Path.GetRandomFileName()
        Dim fullPath As String
        fullPath = String.Format("{0}\{1}", My.Application.Info.DirectoryPath, strFile)
        fullPath = System.IO.Path.ChangeExtension(fullPath, ".xml")
        ExportToExcel(exporter, fullPath)
    End Sub


    ''' <summary>
    ''' Export and open only; the exporter's settings are left exactly as the caller configured
    ''' them.
    ''' </summary>
    Public Sub ExportToExcel(ByVal exporter As Xceed.Grid.Exporting.ExcelExporter, ByVal fullFilePath As String)

        exporter.Export(Me, fullFilePath)
        MyApplication.StartExternalAppForFile(fullFilePath)

    End Sub


#End Region

#Region " Local Event Routed Methods "
    ''' <summary>
    ''' Router for the EnteringEdit events wired by SubscribeToCellEnteringEditEvent; the sender is
    ''' the cell about to be edited.
    ''' </summary>
    Private Sub xgridCell_EnteringEdit(ByVal sender As Object, ByVal e As Xceed.Grid.EnteringEditEventArgs)
        If _cellEnteringEditHandler IsNot Nothing Then
            _cellEnteringEditHandler.Invoke(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Router for the DoubleClick events wired by SubscribeToCellDoubleClickEvent; the sender is
    ''' the cell clicked.
    ''' </summary>
    Private Sub xgridCell_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        If _doubleClickHandler IsNot Nothing Then
            _doubleClickHandler.Invoke(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Delete key path: with a selection, a confirmation and a data row first in the selection, the
    ''' stored delete handler runs, and the row is removed only if the handler leaves Handled False.
    ''' Any exception ends in an error box.
    ''' </summary>
    Private Sub xgrid_HandleDeleteKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Try
            If e.KeyCode = Keys.Delete Then
                ' With nothing selected the user gets a message; no handler is called.
                If SelectedRows.Count = 0 Then
                    MyMessageBox.ErrorBox("Please select row(s) you would like to delete and try again.")
                    Exit Sub
                End If
                If IsSelectedRowDataRow() Then
                    If MyMessageBox _
                        .IsConfirmed("Are you sure you wish to delete this row?") Then

                        ' Only the first selected row is passed on and removed, even when several
                        ' rows are selected.
                        Dim selRow As Xceed.Grid.DataRow = CType(SelectedRows.Item(0), Xceed.Grid.DataRow)
                        Dim args As New DeleteRowEventArgs(selRow)
                        _deleteRowHandler.Invoke(Me, args)
                        ' The handler can cancel the removal by setting Handled, for example after
                        ' deleting the record itself.
                        If Not args.Handled Then
                            DataRows.RemoveAt(selRow.Index)
                        End If
                    End If
                Else
                    MyMessageBox.ErrorBox("You have selected row which cannot be deleted. Only rows within the grid can be deleted")
                End If
            End If
        Catch ex As Exception
            MyMessageBox.ErrorBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Public so callers can attach it to a cell's validation error event; it sets CancelEdit to
    ''' False.
    ''' </summary>
    Public Sub CancelCellEdit(ByVal sender As Object, ByVal e As Xceed.Grid.CellValidationErrorEventArgs)
        e.CancelEdit = False
    End Sub

    ''' <summary>
    ''' Row-level counterpart of CancelCellEdit, for row validation error events.
    ''' </summary>
    Public Sub CancelRowEdit(ByVal sender As Object, ByVal e As Xceed.Grid.RowValidationErrorEventArgs)
        e.CancelEdit = False
    End Sub

    ''' <summary>
    ''' Meant for a cell's EditLeft event: it clears the error text that IsNumericValue or
    ''' IsValueGreaterThanZero may have set.
    ''' </summary>
    Public Sub ResetErrorText(ByVal sender As Object, ByVal e As Xceed.Grid.EditLeftEventArgs)

        Try
            Dim cell As Xceed.Grid.Cell = CType(sender, Xceed.Grid.Cell)
            cell.ErrorDescription = String.Empty
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#End Region

#Region " Private Event Routed Methods "

    ''' <summary>
    ''' Runs for each row added after AddRowSelectorColumn and gives its checkbox the stored
    ''' starting state.
    ''' </summary>
    Private Sub SelectDeselectRowSelector(ByVal sender As Object, ByVal e As Xceed.Grid.AddingDataRowEventArgs)

        Try
            CType(e.DataRow, Xceed.Grid.DataRow).Cells(RowSelectorColumnName).Value = _selectAllRows
        Catch ex As Exception
            Throw ex
        End Try

    End Sub


    ''' <summary>
    ''' Runs for each row added after EnableRowOrdering. Seeding the sort cell with the row's index
    ''' keeps new rows in arrival order: rows at index 0, 1 and 2 get 0, 1 and 2.
    ''' </summary>
    Private Sub InitializeSortColumn(ByVal sender As Object, ByVal e As Xceed.Grid.AddingDataRowEventArgs)

        Try
            CType(e.DataRow, Xceed.Grid.DataRow).Cells(SortColumnName).Value = e.DataRow.Index
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
#End Region

#Region " Inner Class Toolbar Handler "

    ''' <summary>
    ''' Binds the buttons of a ToolStrip to this grid by button Name: print, preview, Excel export
    ''' and PDF export. Buttons with other names, and items that are not exactly ToolStripButton,
    ''' are left alone.
    ''' </summary>
    Public Class ToolbarHandler

        Public Const PRINT_TOOLBUTTON_ID As String = "toolPrint"
        Public Const PREVIEW_TOOLBUTTON_ID As String = "toolPreview"
        Public Const EXCEL_TOOLBUTTON_ID As String = "toolExcel"
        Public Const PDF_TOOLBUTTON_ID As String = "toolPdf"

        Private _theStrip As ToolStrip
        Private _theGrid As XGridControl

        ''' <summary>
        ''' Friend constructor: callers obtain one through AttachToolbarHandlers. Icons and text are
        ''' set first, then the click handlers are added.
        ''' </summary>
        Friend Sub New(ByVal gridRef As XGridControl, _
                       ByVal toolbarRef As ToolStrip)
            _theStrip = toolbarRef
            _theGrid = gridRef
            AttachIcons()
            AddRemoveHandlers(True)
        End Sub

        ''' <summary>
        ''' With add = True, each call attaches another handler to every matching button without
        ''' removing one first, so each True call needs a matching False call to avoid double
        ''' clicks.
        ''' </summary>
        Public Sub AddRemoveHandlers(ByVal add As Boolean)

            For Each itm As ToolStripItem In _theStrip.Items
                ' Exact type check, so items such as drop-down or split buttons are skipped even
                ' when their Name matches.
                If itm.GetType Is GetType(ToolStripButton) _
                  Then
                    If itm.Name = PRINT_TOOLBUTTON_ID Then

                        If add Then
                            AddHandler itm.Click, AddressOf HandlePrint_Click
                        Else
                            RemoveHandler itm.Click, AddressOf HandlePrint_Click
                        End If

                    ElseIf itm.Name = PREVIEW_TOOLBUTTON_ID Then

                        If add Then
                            AddHandler itm.Click, AddressOf HandlePrintPreview_Click
                        Else
                            RemoveHandler itm.Click, AddressOf HandlePrintPreview_Click
                        End If

                    ElseIf itm.Name = EXCEL_TOOLBUTTON_ID Then

                        If add Then
                            AddHandler itm.Click, AddressOf HandleExcelExport_Click
                        Else
                            RemoveHandler itm.Click, AddressOf HandleExcelExport_Click
                        End If

                    ElseIf itm.Name = PDF_TOOLBUTTON_ID Then

                        If add Then
                            AddHandler itm.Click, AddressOf HandlePdfExport_Click
                        Else
                            RemoveHandler itm.Click, AddressOf HandlePdfExport_Click
                        End If

                    End If
                End If
            Next

        End Sub

        ''' <summary>
        ''' Sets the icon, caption and tooltip on each of the four known buttons; buttons not on the
        ''' strip are simply absent.
        ''' </summary>
        Private Sub AttachIcons()
            For Each itm As ToolStripItem In _theStrip.Items
                If itm.GetType Is GetType(ToolStripButton) _
                      Then


                    If itm.Name = PRINT_TOOLBUTTON_ID Then

                        itm.Image = MyIcons.PrintIcon.ToBitmap
                        itm.Text = "Print"
                        itm.ToolTipText = "Click here to print the data to the default printer"

                    ElseIf itm.Name = PREVIEW_TOOLBUTTON_ID Then

                        itm.Image = MyIcons.PreviewIcon.ToBitmap
                        itm.Text = "Preview"
                        itm.ToolTipText = "Click here to preview the data before printing"

                    ElseIf itm.Name = EXCEL_TOOLBUTTON_ID Then

                        itm.Image = MyIcons.ExportToExcelIcon.ToBitmap
                        itm.Text = "To Excel"
                        itm.ToolTipText = "Click to export the details from the current grid to Excel"

                    ElseIf itm.Name = PDF_TOOLBUTTON_ID Then

                        itm.Image = MyIcons.PdfIcon.ToBitmap
                        itm.Text = "To Pdf"
                        itm.ToolTipText = "Click to export the details from the current grid to Pdf file"

                    End If
                End If
            Next

        End Sub

        ''' <summary>
        ''' Page setup first, starting from the document's defaults set to landscape. Only if that
        ''' dialog and then the print dialog are both confirmed is the grid printed with the chosen
        ''' printer settings.
        ''' </summary>
        Public Sub HandlePrint_Click(ByVal sender As Object, ByVal e As EventArgs)

            Dim docPrint As New Xceed.Grid.GridPrintDocument(_theGrid)
            Dim dlgPage As New PageSetupDialog

            dlgPage.PageSettings = docPrint.DefaultPageSettings
            dlgPage.PageSettings.Landscape = True
            ' Cancelling the page setup ends the method; nothing is printed and no print dialog
            ' appears.
            If dlgPage.ShowDialog() = DialogResult.OK Then

                docPrint.DefaultPageSettings = dlgPage.PageSettings

                Dim dlgprint As New PrintDialog

                dlgprint.Document = dlgPage.Document
                If dlgprint.ShowDialog() = DialogResult.OK Then

                    docPrint.PrinterSettings = dlgprint.PrinterSettings
                    docPrint.Print()

                End If
            End If

        End Sub


        ''' <summary>
        ''' Same two dialogs as printing, but a confirmed run shows the document in a modal print
        ''' preview instead of sending it to the printer.
        ''' </summary>
        Public Sub HandlePrintPreview_Click(ByVal sender As Object, ByVal e As EventArgs)

            Dim docPrint As New Xceed.Grid.GridPrintDocument(_theGrid)
            Dim dlgPage As New PageSetupDialog

            dlgPage.PageSettings = docPrint.DefaultPageSettings
            dlgPage.PageSettings.Landscape = True
            If dlgPage.ShowDialog() = DialogResult.OK Then

                docPrint.DefaultPageSettings = dlgPage.PageSettings

                Dim dlgprint As New PrintDialog

                dlgprint.Document = dlgPage.Document
                If dlgprint.ShowDialog() = DialogResult.OK Then

                    docPrint.PrinterSettings = dlgprint.PrinterSettings
                    Dim dlgPreview As New PrintPreviewDialog
                    dlgPreview.Document = docPrint
                    dlgPreview.ShowDialog()

                End If
            End If

        End Sub
        ''' <summary>
        ''' Uses the parameterless export, so the file goes to the application folder.
        ''' </summary>
        Public Sub HandleExcelExport_Click(ByVal sender As Object, ByVal e As EventArgs)

            _theGrid.ExportToExcel()

        End Sub

        ''' <summary>
        ''' Same as the Excel button: writes to the application folder and opens the file.
        ''' </summary>
        Public Sub HandlePdfExport_Click(ByVal sender As Object, ByVal e As EventArgs)

            _theGrid.ExportToPdf()

        End Sub
    End Class
#End Region

#Region " Xgrid Context Menu Related Methods and Objects"

    ''' <summary>
    ''' The context menu and its items are kept in fields so the event handlers can update their
    ''' Text, Tag and Enabled state after ActivateContextMenu has built them.
    ''' </summary>
    Dim _xgridContextMenu As System.Windows.Forms.ContextMenuStrip = Nothing
    Dim _mnuXGridExpandCollapse As New System.Windows.Forms.ToolStripMenuItem
    Dim _mnuXgridGroupBy As New System.Windows.Forms.ToolStripMenuItem
    Dim _mnuXGridResetGroups As New System.Windows.Forms.ToolStripMenuItem
    Dim _mnuXGridAddRemoveThisColumnToGroup As New System.Windows.Forms.ToolStripMenuItem
    Dim _mnuXGridThisColumnMoveRight As New System.Windows.Forms.ToolStripMenuItem
    Dim _mnuXGridThisColumnMoveLeft As New System.Windows.Forms.ToolStripMenuItem
    Dim _mnuXGridThisColumn As New System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' The first call creates the handler for the given strip. Later calls re-add handlers to the
    ''' strip from the first call and ignore the toolStrip argument.
    ''' </summary>
    Public Function AttachToolbarHandlers(ByVal toolStrip As ToolStrip) As ToolbarHandler
        If _theToolbarHandler IsNot Nothing Then
            _theToolbarHandler.AddRemoveHandlers(True)
        Else
            _theToolbarHandler = New ToolbarHandler(Me, toolStrip)
        End If
        Return _theToolbarHandler
    End Function

    ''' <summary>
    ''' Detaches the click handlers but keeps the handler object, so a later AttachToolbarHandlers
    ''' re-adds to the same strip.
    ''' </summary>
    Public Sub RemoveToolbarHandlers()
        If _theToolbarHandler Is Nothing Then Exit Sub
        _theToolbarHandler.AddRemoveHandlers(False)
    End Sub

    ''' <summary>
    ''' Builds the grid's right-click menu on the first call and returns the cached menu afterwards.
    ''' The group-by list reflects only the columns present at that first call.
    ''' </summary>
    Public Function ActivateContextMenu() As System.Windows.Forms.ContextMenuStrip

        ' Returns early, so columns added after the first call never get a group-by entry.
        If _xgridContextMenu IsNot Nothing Then Return _xgridContextMenu

        '
        '_mnuXGridExpandCollapse
        '
        Me._mnuXGridExpandCollapse.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me._mnuXGridExpandCollapse.Name = "_mnuXGridExpandCollapse"
        Me._mnuXGridExpandCollapse.Size = New System.Drawing.Size(171, 22)
        Me._mnuXGridExpandCollapse.Text = "Expand Groups"
        Me._mnuXGridExpandCollapse.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        ' The label doubles as state: mnuXGridExpandCollapse_Click reads the Text to choose
        ' between expanding and collapsing.
        AddHandler Me._mnuXGridExpandCollapse.Click, AddressOf Me.mnuXGridExpandCollapse_Click
        '
        '_mnuXgridGroupBy
        '
        Me._mnuXgridGroupBy.Name = "mnuXgridGroupBy"
        Me._mnuXgridGroupBy.Size = New System.Drawing.Size(171, 22)
        Me._mnuXgridGroupBy.Text = "Group by Field"
        '
        '_mnuXGridResetGroups
        '
        Me._mnuXGridResetGroups.Name = "_mnuXGridResetGroups"
        Me._mnuXGridResetGroups.Size = New System.Drawing.Size(171, 22)
        Me._mnuXGridResetGroups.Text = "Reset groups"
        AddHandler Me._mnuXGridResetGroups.Click, AddressOf Me.mnuXGridResetGroups_Click
        '
        'toolStripSeparator1
        '
        Dim toolStripSeparator1 As New System.Windows.Forms.ToolStripSeparator
        toolStripSeparator1.Name = "toolStripSeparator1"
        toolStripSeparator1.Size = New System.Drawing.Size(168, 6)
        '
        '_mnuXGridAddRemoveThisColumnToGroup
        '
        Me._mnuXGridAddRemoveThisColumnToGroup.Name = "_mnuXGridAddRemoveThisColumnToGroup"
        Me._mnuXGridAddRemoveThisColumnToGroup.Size = New System.Drawing.Size(152, 22)
        Me._mnuXGridAddRemoveThisColumnToGroup.Text = "Add to group"
        AddHandler Me._mnuXGridAddRemoveThisColumnToGroup.Click, AddressOf Me.mnuXGridAddRemoveThisColumnToGroup_Click

        '
        '_mnuXGridThisColumnMoveRight
        '
        Me._mnuXGridThisColumnMoveRight.Name = "_mnuXGridThisColumnMoveRight"
        Me._mnuXGridThisColumnMoveRight.Size = New System.Drawing.Size(152, 22)
        Me._mnuXGridThisColumnMoveRight.Text = "Move right"
        AddHandler Me._mnuXGridThisColumnMoveRight.Click, AddressOf Me.mnuXGridThisColumnMoveRight_Click

        '
        '_mnuXGridThisColumnMoveLeft
        '
        Me._mnuXGridThisColumnMoveLeft.Name = "_mnuXGridThisColumnMoveLeft"
        Me._mnuXGridThisColumnMoveLeft.Size = New System.Drawing.Size(152, 22)
        Me._mnuXGridThisColumnMoveLeft.Text = "Move left"
        AddHandler Me._mnuXGridThisColumnMoveLeft.Click, AddressOf Me.mnuXGridThisColumnMoveLeft_Click


        '
        '_mnuXGridThisColumn
        '
        Me._mnuXGridThisColumn.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnuXGridAddRemoveThisColumnToGroup, Me._mnuXGridThisColumnMoveLeft, Me._mnuXGridThisColumnMoveRight})
        ' Its Tag gets the current column's field name in SetContextMenuOptionState; the
        ' add/remove and move handlers read it back as OwnerItem.Tag.
        Me._mnuXGridThisColumn.Name = "_mnuXGridThisColumn"
        Me._mnuXGridThisColumn.Size = New System.Drawing.Size(171, 22)
        Me._mnuXGridThisColumn.Text = "This column"
        '
        'toolStripSeparator2
        '
        Dim toolStripSeparator2 As New System.Windows.Forms.ToolStripSeparator
        toolStripSeparator2.Name = "toolStripSeparator2"
        toolStripSeparator2.Size = New System.Drawing.Size(168, 6)
        '
        'toolStripSeparator3
        '
        Dim toolStripSeparator3 As New System.Windows.Forms.ToolStripSeparator
        toolStripSeparator3.Name = "toolStripSeparator3"
        toolStripSeparator3.Size = New System.Drawing.Size(168, 6)

        '
        'mnuXGridToExcel
        '
        Dim mnuXGridToExcel As New System.Windows.Forms.ToolStripMenuItem
        mnuXGridToExcel.Name = "mnuXGridToExcel"
        mnuXGridToExcel.Size = New System.Drawing.Size(171, 22)
        mnuXGridToExcel.Text = "Export to Excel"
        mnuXGridToExcel.Image = MyIcons.ExportToExcelIcon.ToBitmap
        AddHandler mnuXGridToExcel.Click, AddressOf Me.mnuXGridToExcel_Click
        '
        'mnuXGridToPdf
        '
        Dim mnuXGridToPdf As New System.Windows.Forms.ToolStripMenuItem
        mnuXGridToPdf.Name = "mnuXGridToPdf"
        mnuXGridToPdf.Size = New System.Drawing.Size(171, 22)
        mnuXGridToPdf.Text = "Export to Pdf"
        mnuXGridToPdf.Image = MyIcons.PdfIcon.ToBitmap
        AddHandler mnuXGridToPdf.Click, AddressOf Me.mnuXGridToPdf_Click
        '
        '_xgridContextMenu
        '
        Me._xgridContextMenu = New System.Windows.Forms.ContextMenuStrip
        Me._xgridContextMenu.Name = "_xgridContextMenu"
        Me._xgridContextMenu.Size = New System.Drawing.Size(172, 176)
        ' Separator 3 sits between the column submenu and the export items; separator 2 ends the
        ' list.
        Me._xgridContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() _
                                            {Me._mnuXGridExpandCollapse, _
                                             Me._mnuXgridGroupBy, _
                                             Me._mnuXGridResetGroups, _
                                             toolStripSeparator1, _
                                             Me._mnuXGridThisColumn, _
                                             toolStripSeparator3, _
                                             mnuXGridToExcel, _
                                              mnuXGridToPdf, _
                                             toolStripSeparator2})
        ' Setting ContextMenuStrip makes the grid open this menu on right-click.
        Me.ContextMenuStrip = _xgridContextMenu

        ' These three events keep the menu items in step with the current cell and grouping;
        ' remove-then-add keeps one subscription each.
        RemoveHandler MyBase.CurrentRowChanged, AddressOf Me_CurrentRowChanged
        RemoveHandler MyBase.CurrentCellChanged, AddressOf Me_CurrentCellChanged
        AddHandler MyBase.CurrentRowChanged, AddressOf Me_CurrentRowChanged
        AddHandler MyBase.CurrentCellChanged, AddressOf Me_CurrentCellChanged
        RemoveHandler MyBase.GroupAdded, AddressOf Me_GroupAdded
        AddHandler MyBase.GroupAdded, AddressOf Me_GroupAdded
        ' Cleared before it is filled; the early return above means this runs once per grid.
        _mnuXgridGroupBy.DropDownItems.Clear()
        For Each col As Xceed.Grid.Column In Me.Columns
            ' Only String, DateTime and Boolean columns are offered for grouping; numeric columns
            ' are left out. Each entry shows the column title and keeps its field name in Tag.
            If col.DataType.FullName = "System.String" _
                Or col.DataType.FullName = "System.DateTime" _
                Or col.DataType.FullName = "System.Boolean" Then
                Dim newColToGroup As New System.Windows.Forms.ToolStripMenuItem
                newColToGroup.Text = col.Title
                newColToGroup.Tag = col.FieldName
                AddHandler newColToGroup.Click, AddressOf mnuGroupByColumn_Click
                Me._mnuXgridGroupBy.DropDownItems.Add(newColToGroup)
            End If
        Next
        Return Me._xgridContextMenu
    End Function

    ''' <summary>
    ''' Sets the expand/collapse label from the state of the group just added, then refreshes the
    ''' other items.
    ''' </summary>
    Private Sub Me_GroupAdded(ByVal sender As Object, ByVal e As Xceed.Grid.GroupAddedEventArgs)
        Try
            If e.Group.Collapsed Then
                Me._mnuXGridExpandCollapse.Text = "Expand Groups"
            Else
                Me._mnuXGridExpandCollapse.Text = "Collapse Groups"
            End If
            SetContextMenuOptionState()
        Catch ex As Exception
            MyMessageBox.ErrorBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Refreshes the menu on each current cell change, so the column submenu always names the
    ''' cell's column.
    ''' </summary>
    Private Sub Me_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            SetContextMenuOptionState()
        Catch ex As Exception
            MyMessageBox.ErrorBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Same refresh on a row change; errors are shown rather than thrown, since this runs inside
    ''' grid events.
    ''' </summary>
    Private Sub Me_CurrentRowChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            SetContextMenuOptionState()
        Catch ex As Exception
            MyMessageBox.ErrorBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Enables and labels the column submenu for the current data cell and offers add or remove
    ''' depending on whether a group template already uses that field. It enables the group items
    ''' only when groups exist.
    ''' </summary>
    Private Sub SetContextMenuOptionState()

        If Me.IsCurrentRowDataRow() Then
            ' With a data row current but a cell that is not exactly a DataCell, the column
            ' submenu is disabled; when the current row is not a data row, the items keep their
            ' last state.
            If Me.CurrentCell.GetType() Is GetType(Xceed.Grid.DataCell) Then
                Me._mnuXGridThisColumn.Enabled = True
                Me._mnuXGridThisColumn.Text = Me.CurrentCell.ParentColumn.Title.ToString
                Me._mnuXGridThisColumn.Tag = Me.CurrentCell.ParentColumn.FieldName
                Me._mnuXGridAddRemoveThisColumnToGroup.Text = "Add to group"
                Me._mnuXGridAddRemoveThisColumnToGroup.Tag = "Add"
                For Each grp As Xceed.Grid.Group In Me.GroupTemplates
                    ' Group templates are matched against the column FieldName. Only the column
                    ' being grouped on shows "Remove from group".
                    If grp.GroupBy = Me.CurrentCell.ParentColumn.FieldName Then
                        Me._mnuXGridAddRemoveThisColumnToGroup.Text = "Remove from group"
                        Me._mnuXGridAddRemoveThisColumnToGroup.Tag = "Remove"
                    End If
                Next
            Else
                Me._mnuXGridThisColumn.Enabled = False
            End If
        End If

        ' With no groups, Reset and Expand/Collapse are disabled, so their handlers only run while
        ' grouping is active.
        If Me.Groups.Count > 0 Then
            Me._mnuXGridResetGroups.Enabled = True
            Me._mnuXGridExpandCollapse.Enabled = True
        Else
            Me._mnuXGridResetGroups.Enabled = False
            Me._mnuXGridExpandCollapse.Enabled = False
        End If


    End Sub


    ''' <summary>
    ''' Exports to the application folder, like the PDF toolbar button.
    ''' </summary>
    Private Sub mnuXGridToPdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.ExportToPdf()
    End Sub

    ''' <summary>
    ''' Exports to the application folder, like the Excel toolbar button.
    ''' </summary>
    Private Sub mnuXGridToExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.ExportToExcel()
    End Sub

    ''' <summary>
    ''' Expands or collapses a group and then all of its subgroups, recursively, so nested groups
    ''' end in the same state as the top level.
    ''' </summary>
    Private Sub ExpandCollapseGroup(ByVal grp As Xceed.Grid.Group, ByVal expand As Boolean)

        If expand Then
            grp.Expand()
        Else
            grp.Collapse()
        End If

        For Each subgrp As Xceed.Grid.Group In grp.Groups
            Me.ExpandCollapseGroup(subgrp, expand)
        Next

    End Sub
    ''' <summary>
    ''' Chooses the action from the item's current label and then flips it. "Expand Groups" expands
    ''' everything and the label becomes "Collapse Groups".
    ''' </summary>
    Private Sub mnuXGridExpandCollapse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If _mnuXGridExpandCollapse.Text = "Expand Groups" Then
                For Each grp As Xceed.Grid.Group In Me.Groups
                    ExpandCollapseGroup(grp, True)
                Next
                Me._mnuXGridExpandCollapse.Text = "Collapse Groups"
            Else
                For Each grp As Xceed.Grid.Group In Me.Groups
                    ExpandCollapseGroup(grp, False)
                Next
                Me._mnuXGridExpandCollapse.Text = "Expand Groups"
            End If

        Catch ex As Exception
            MyMessageBox.ErrorBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Clears all group templates and applies the change with UpdateGrouping, so the grid shows
    ''' ungrouped rows.
    ''' </summary>
    Private Sub mnuXGridResetGroups_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.GroupTemplates.Clear()
            Me.UpdateGrouping()
            ' An empty Tag is treated as "Add" by the add/remove handler, so the next click on it
            ' groups.
            Me._mnuXGridAddRemoveThisColumnToGroup.Tag = String.Empty
        Catch ex As Exception
            MyMessageBox.ErrorBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The item's Tag, set by SetContextMenuOptionState, chooses the action: "Add" or empty adds a
    ''' group for the column, anything else removes the template grouping on it. UpdateGrouping then
    ''' applies the change.
    ''' </summary>
    Private Sub mnuXGridAddRemoveThisColumnToGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Me._mnuXGridAddRemoveThisColumnToGroup.Tag.ToString = "Add" _
                OrElse Me._mnuXGridAddRemoveThisColumnToGroup.Tag.ToString = String.Empty Then
                ' The group is built from the owner item's Tag, which holds the column FieldName.
                Dim g As New Xceed.Grid.Group(_mnuXGridAddRemoveThisColumnToGroup.OwnerItem.Tag.ToString)
                Me.GroupTemplates.Add(g)
            Else
                Dim g As Xceed.Grid.Group = Nothing
                For Each grp As Xceed.Grid.Group In Me.GroupTemplates
                    If grp.GroupBy = _mnuXGridAddRemoveThisColumnToGroup.OwnerItem.Tag.ToString Then
                        g = grp
                        Exit For
                    End If
                Next
                ' The template is found by matching GroupBy against the column's field name, and
                ' the first match is removed.
                Me.GroupTemplates.Remove(g)
            End If
            Me.UpdateGrouping()
        Catch ex As Exception
            MyMessageBox.ErrorBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the column one place to the right. There is no upper limit here; the index goes one
    ''' past its current value.
    ''' </summary>
    Private Sub mnuXGridThisColumnMoveRight_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' OwnerItem.Tag holds the column FieldName, which GetColumn uses for the lookup.
            Dim index As Integer = GetColumn(Me._mnuXGridThisColumnMoveRight.OwnerItem.Tag.ToString).VisibleIndex
            ' Example: a column at visible index 2 moves to index 3.
            index = index + 1
            GetColumn(Me._mnuXGridThisColumnMoveRight.OwnerItem.Tag.ToString).VisibleIndex = index
        Catch ex As Exception
            MyMessageBox.ErrorBox(ex.Message)
        End Try
    End Sub

    Private Sub mnuXGridThisColumnMoveLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The move-right item is read here on purpose. Both move items are children of
            ' _mnuXGridThisColumn, so their OwnerItem is the same and carries the same column
            ' field name.
            Dim index As Integer = GetColumn(Me._mnuXGridThisColumnMoveRight.OwnerItem.Tag.ToString).VisibleIndex
            ' Index 0 is the leftmost place, so the column stays put; otherwise it moves one place
            ' left, such as 3 to 2.
            If index <= 0 Then
                Exit Sub
            End If
            index = index - 1
            GetColumn(Me._mnuXGridThisColumnMoveRight.OwnerItem.Tag.ToString).VisibleIndex = index
        Catch ex As Exception
            MyMessageBox.ErrorBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a group template for the clicked column. Clicking the same entry again adds another
    ''' template for the same field.
    ''' </summary>
    Private Sub mnuGroupByColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Group-by menu items carry the column FieldName in Tag, so this path groups by field
            ' name.
            Dim g As New Xceed.Grid.Group(CType(sender, System.Windows.Forms.ToolStripDropDownItem).Tag.ToString())
            ' UpdateGrouping is called right after the template is added, so the rows regroup at
            ' once.
            Me.GroupTemplates.Add(g)
            Me.UpdateGrouping()
        Catch ex As Exception
            MyMessageBox.ErrorBox(ex.Message)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Delegate types for the three caller callbacks. Their signatures match the private routers,
    ''' so handlers receive the same sender and arguments as the grid event.
    ''' </summary>
    Public Delegate Sub CellDoubleClickEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub CellEnteringEditEventHandler(ByVal sender As Object, ByVal e As Xceed.Grid.EnteringEditEventArgs)
    Public Delegate Sub DeleteRowEventHandler(ByVal sender As Object, ByVal e As DeleteRowEventArgs)

End Class
End Namespace
