' Searches one chosen column of an XGridControl for a cell that matches the typed text. It
' highlights the first match in yellow and lets the user step forward through later matches.
' InitializeForm must run first, because it stores the grid that every other method reads and
' fills the column list. SwapFindAction turns the single Find button into either Find or Find Next
' by swapping its click handler. The Tag of that button holds the Index of the last match, and
' Find Next resumes from there. ResetDisplay clears the highlights and puts the inputs back to
' their starting state.
Namespace Windows.Forms.XGrid
Public Class FindForm
  Dim _theGrid As XGridControl
  ''' <summary>
  ''' This is the cell position that both the search and the highlight use. Each click sets it again
  ''' from the column name chosen in the combo box.
  ''' </summary>
  Dim _selectedColumnIndex As Integer = 0

#Region " Private Methods "
  Private Sub PopulateComboBox()
    For Each col As Xceed.Grid.Column In _theGrid.Columns
      ' Image columns and hidden columns are left out, so the search offers only columns whose
      ' values can be read as text.
      If col.DataType IsNot GetType(Image) AndAlso col.Visible Then cboColumns.Items.Add(col.FieldName)
    Next
  End Sub
  Private Function IsValueFoundInCurrentRow(ByVal currentRow As Xceed.Grid.DataRow) As Boolean
    Dim rawValue As Object = currentRow.Cells(_selectedColumnIndex).Value
    If rawValue Is Nothing OrElse IsDBNull(rawValue) Then Return False
    ' The implicit conversion turns non-string values into text, so a numeric cell is compared by
    ' its string form.
    Dim cellValue As String = rawValue

    If chkMatchWholeWord.Checked Then
      If chkMatchCase.Checked Then
        If cellValue.Trim = txtFindWhat.Text.Trim Then Return True
      Else

        If cellValue.Trim.ToLower = txtFindWhat.Text.Trim.ToLower Then Return True
      End If
    Else 'Partial matches
      If chkMatchCase.Checked Then
        ' A partial match means a prefix match. For example, the search "smith" with case ignored
        ' matches the cell " Smithson " because "smithson" starts with "smith".
        If cellValue.Trim.StartsWith(txtFindWhat.Text.Trim) Then Return True
      Else
        If cellValue.Trim.ToLower.StartsWith(txtFindWhat.Text.Trim.ToLower) Then Return True
      End If
    End If

    Return False
  End Function
  Private Sub FindValues(ByVal startRow As Integer)
    Dim isFound As Boolean = False
    Dim currentDataRow As Xceed.Grid.DataRow
    lblProgress.Visible = True

    _theGrid.SelectedRows.Clear()

    ' The loop stops at the first match. Each search therefore finds one row, and cells
    ' highlighted by earlier searches stay yellow until ResetDisplay runs.
    For i As Integer = startRow To _theGrid.DataRows.Count - 1 'Start from this point
      currentDataRow = _theGrid.DataRows(i)
      lblProgress.Text = String.Format("Value found in row {0}", i + 1)
      lblProgress.Refresh()

      If IsValueFoundInCurrentRow(currentDataRow) Then
        currentDataRow.Cells(_selectedColumnIndex).BackColor = Drawing.Color.Yellow
        currentDataRow.BringIntoView()
        ' This stores the matched row's Index, which btnFindNext_Click adds one to so the next
        ' search starts after this row.
        btnFind.Tag = currentDataRow.Index
        _theGrid.SelectedRows.Add(currentDataRow)
        isFound = True
        Exit For
      End If
    Next

    lblMessage.Visible = Not isFound
    lblProgress.Visible = isFound
    ' If a match is found, the button switches to Find Next. If none is found, it switches back to
    ' Find so the next click starts again from row 0.
    SwapFindAction(Not isFound)

  End Sub
  Private Sub ResetMessages()
    lblMessage.Visible = False
    lblProgress.Visible = False
  End Sub
  Private Sub ResetDisplay()
    _theGrid.SelectedRows.Clear()

    'Restores the cells of every visible column to their original color
    For i As Integer = 0 To _theGrid.DataRows.Count - 1 'Start from this point
      With _theGrid.DataRows(i)
        For Each col As Xceed.Grid.Column In _theGrid.Columns
          If col.Visible Then
            ' Only cells in visible columns are restored. These are the only columns the combo box
            ' offers, so they are the only cells a search can have coloured.
            .Cells(col.Index).ResetBackColor()
          End If
        Next
      End With
    Next

    'Reset values
    txtFindWhat.Text = String.Empty
    btnReset.Enabled = False
    chkMatchWholeWord.Checked = True
    chkMatchCase.Checked = False
    ' Clearing the selection also raises SelectedIndexChanged, and that re-checks the Find button
    ' as well.
    cboColumns.SelectedIndex = -1
    SwapFindAction(True)
    ResetMessages()
    EnableDisableFindButton()
  End Sub
  Private Sub EnableDisableFindButton()
    btnFind.Enabled = True
    ' The button stays enabled only when the search text has non-blank content and a column is
    ' chosen.
    If txtFindWhat.Text.Trim = String.Empty Then btnFind.Enabled = False
    If cboColumns.SelectedIndex = -1 Then btnFind.Enabled = False
  End Sub
  Private Sub SwapFindAction(ByVal reset As Boolean)
    If reset Then
      btnFind.Text = "Find"
      ' Both handlers are removed before one is added, so repeated calls never attach a handler
      ' twice and a click never runs both.
      RemoveHandler btnFind.Click, AddressOf btnFind_Click
      RemoveHandler btnFind.Click, AddressOf btnFindNext_Click
      AddHandler btnFind.Click, AddressOf btnFind_Click
    Else
      btnFind.Text = "Find Next"
      RemoveHandler btnFind.Click, AddressOf btnFind_Click
      RemoveHandler btnFind.Click, AddressOf btnFindNext_Click
      AddHandler btnFind.Click, AddressOf btnFindNext_Click
    End If
  End Sub
#End Region

#Region " Event Handlers "
  Private Sub btnFindNext_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Try
      lblMessage.Text = "No further entries found"
      _selectedColumnIndex = _theGrid.GetColumn(cboColumns.Text).Index
      ' If the last match was at Index 4, this scan starts at position 5 and runs to the last data
      ' row.
      FindValues(btnFind.Tag + 1)
    Catch ex As Exception
      MyMessageBox.Show(ex.Message)
    End Try
  End Sub
  Private Sub btnFind_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Try
      lblMessage.Text = "No matching entry found"
      _selectedColumnIndex = _theGrid.GetColumn(cboColumns.Text).Index
      FindValues(0)
      btnReset.Enabled = True
    Catch ex As Exception
      MyMessageBox.Show(ex.Message)
    End Try
  End Sub
  Private Sub FindForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    If e.KeyCode = Keys.Escape Then
      Me.Close()
      ' Because InitializeForm sets KeyPreview, Escape reaches this handler even while a child
      ' control has the focus.
      e.Handled = True
    End If
  End Sub
  Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
    ResetDisplay()
  End Sub
  ''' <summary>
  ''' This fires only when focus leaves the text box, so typing alone does not update the Find
  ''' button.
  ''' </summary>
  Private Sub txtFindWhat_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtFindWhat.Validating
    EnableDisableFindButton()
  End Sub
  Private Sub cboColumns_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboColumns.SelectedIndexChanged
    EnableDisableFindButton()
  End Sub
  Private Sub FindForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    ' The Find click handler is attached here rather than with Handles, which lets SwapFindAction
    ' detach it later.
    AddHandler btnFind.Click, AddressOf btnFind_Click
  End Sub
#End Region

#Region " Public Methods "
  Public Sub InitializeForm(ByVal theGrid As XGridControl)
    Me.StartPosition = FormStartPosition.Manual
    ' The form opens at the top-left corner of the grid's parent, which is given in that parent's
    ' own coordinates.
    Me.Location = New Point(theGrid.Parent.Location.X, theGrid.Parent.Location.Y)
    Me.TopMost = True
    Me.KeyPreview = True
    lblMessage.Visible = False
    lblProgress.Visible = False
    btnFind.Enabled = False
    btnReset.Enabled = False
    chkMatchWholeWord.Checked = True

    _theGrid = theGrid
    PopulateComboBox()
  End Sub
#End Region

End Class
End Namespace
