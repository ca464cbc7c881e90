' Turns the combo box into a customer account picker. Instead of the native list, it shows a
' borderless, top-most form holding a two-column ListView of account references and names,
' filtered by what has been typed. DataBind copies every sales record from the running Sage
' instance into _allAccs. Each text change or drop-down request then goes through ShowDropDown,
' which hides the native list, rebuilds the ListView through RefreshList and shows the floating
' form under the control. A click, Enter or Tab copies the chosen reference into Text through
' SelectItem. Until DataBind has run, _allAccs is Nothing and the list stays empty.
Imports SageDataObject220

Namespace Controls
    Public Class CustomerAccountComboBox
        Inherits ComboBox
        Private WithEvents _frm As Form
        Private WithEvents _list As ListView
        Private WithEvents _parentForm As Form
        Private _doNotShowDropDown As Boolean
        Private _backSpacePressed As Boolean
        ''' <summary>
        ''' Snapshot of every account taken by DataBind; RefreshList filters this array on each
        ''' keystroke rather than querying Sage again.
        ''' </summary>
        Private _allAccs As ListItemStructure()

        ''' <summary>
        ''' One ListView is built here and reused for the control's lifetime; ShowDropDown docks it
        ''' into the pop-up form.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            _list = New ListView
            _list.Columns.Add("A/C Ref", 60)
            _list.Columns.Add("A/C Name", 250)
            _list.FullRowSelect = True
            _list.MultiSelect = False
            _list.HideSelection = False
            _list.View = View.Details
        End Sub

        Public Sub DataBind()
            Dim SRecord As SalesRecord
            Try
                ' While DoNotShowDropDown is set, no reload happens and the previous snapshot is
                ' kept.
                If _doNotShowDropDown Then Exit Sub

                SRecord = MySage.SageApplication.RunningInstance.CreateObject("SalesRecord")
                ' Find(False) followed by MoveFirst puts the cursor on the first record, so the
                ' loop can read Count records in order with MoveNext.
                SRecord.Find(False) : SRecord.MoveFirst()

                ' With Count 0 the upper bound is -1, which gives an empty array and no rows in
                ' the list.
                ReDim Preserve _allAccs(SRecord.Count - 1)

                For i As Integer = 0 To SRecord.Count - 1
                    _allAccs(i).AccRef = SRecord.Fields.Item("ACCOUNT_REF").Value
                    _allAccs(i).AccName = SRecord.Fields.Item("NAME").Value
                    SRecord.MoveNext()
                Next

            Catch ex As Exception
            End Try
        End Sub
        Public Sub HideDropDown()
            If _frm Is Nothing = False Then
                _frm.Hide()
            End If
        End Sub
        Private Sub ShowDropDown(ByVal selectFirst As Boolean)
            Try
                ' The native drop-down is shrunk to one pixel and closed so only the floating form
                ' is seen.
                DropDownHeight = 1
                DropDownWidth = 1
                DroppedDown = False

                If _doNotShowDropDown Then Exit Sub

                Dim selStart As Integer = SelectionStart
                ' Left and Top are in the parent's coordinates, so the parent converts the point
                ' under the control's bottom edge to screen coordinates for the pop-up.
                Dim pos As Point = Parent.PointToScreen(New Point(Left, Top + Height))
                ' The pop-up form is created once and then only hidden, never disposed, between
                ' uses.
                If _frm Is Nothing Then _frm = New Form
                Call RefreshList()

                _frm.KeyPreview = True
                _frm.StartPosition = FormStartPosition.Manual
                _frm.FormBorderStyle = FormBorderStyle.None
                _frm.TopMost = True
                _frm.Location = pos
                _frm.Size = New Size(335, 250)

                _list.Dock = DockStyle.Fill
                _list.Visible = True
                _frm.Controls.Add(_list)
                _frm.Show()

                ' Autocompletes to the first match, except while deleting. Typing "AB" with
                ' "ABC01" first sets Text to "ABC01", and the Select below highlights "C01" so the
                ' next keystroke replaces it. The flag stops the TextChanged raised here from
                ' re-entering ShowDropDown.
                If Not _backSpacePressed And selectFirst Then
                    If _list.Items.Count > 0 Then
                        _doNotShowDropDown = True
                        Me.Text = _list.Items.Item(0).Text
                        _doNotShowDropDown = False
                    End If
                End If

                ' Focus returns to the combo so typing continues while the top-most pop-up stays
                ' visible.
                Me.Focus()
                Me.Select(selStart, Me.Text.Length - selStart)
            Catch ex As Exception
            End Try
        End Sub
        Private Sub SelectItem()
            Try
                ' With no selected row, Item(0) throws and the catch leaves both the text and the
                ' pop-up unchanged.
                Me.Text = _list.SelectedItems.Item(0).Text
                _frm.Hide()
                Me.Select(0, Me.Text.Length)
            Catch ex As Exception
            End Try
        End Sub
        Private Sub RefreshList()
            Try
                Try
                    If _doNotShowDropDown Then Exit Sub
                    Dim item As ListViewItem

                    _list.BeginUpdate()
                    _list.Items.Clear()

                    ' Rows are added in the same order as DataBind read the records.
                    For i As Integer = 0 To _allAccs.Length - 1
                        If FiletrIn(_allAccs(i).AccRef) Then
                            item = New ListViewItem()
                            item.Text = _allAccs(i).AccRef
                            item.SubItems.Add(_allAccs(i).AccName)
                            _list.Items.Add(item)
                        End If
                    Next
                    ' The first row is preselected so that Enter, Tab or SelectItem picks it
                    ' without any mouse action.
                    If _list.Items.Count > 0 Then
                        _list.Items.Item(0).Selected = True
                    End If
                Catch ex As Exception

                End Try
            Finally
                ' EndUpdate sits in the outer Finally so the ListView resumes painting even if
                ' filling it fails.
                _list.EndUpdate()
            End Try

        End Sub
        ''' <summary>
        ''' Blank references are always listed. Other references must start with the current text,
        ''' ignoring case, so "ab" matches "ABC01", and empty text matches every account.
        ''' </summary>
        Private Function FiletrIn(ByVal accountRef As String) As Boolean
            If accountRef.Trim = String.Empty Then Return True
            Return accountRef.StartsWith(Me.Text, StringComparison.CurrentCultureIgnoreCase)
        End Function
        Private Sub ListView_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _list.Click
            SelectItem()
        End Sub
        Private Sub ListView_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles _list.KeyDown
            ' After selecting, a synthetic Enter is passed to the combo's own KeyDown handling so
            ' listeners on the combo see the choice confirmed.
            If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then
                SelectItem()
                Me.OnKeyDown(New KeyEventArgs(Keys.Enter))
            End If
        End Sub
        Private Sub ListView_ItemMouseHover(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemMouseHoverEventArgs) Handles _list.ItemMouseHover
            Try
                ' Hovering selects the row under the mouse, so a following click or Enter acts on
                ' that row.
                If e.Item.Selected Then Exit Sub
                _list.Focus()
                e.Item.Selected = True
            Catch ex As Exception
            End Try
        End Sub
        Private Sub CustomerAccountComboBox_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleCreated
            ' The owning form is captured here so its Deactivate and FormClosing events can hide
            ' or close the pop-up.
            _parentForm = Me.FindForm
        End Sub
        Private Sub CustomerAccountComboBox_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DropDown
            Call ShowDropDown(False)
        End Sub
        Private Sub CustomerAccountComboBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.TextChanged
            Call ShowDropDown(True)
        End Sub
        Private Sub CustomerAccountComboBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
            Try
                If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Then
                    ' Arrow keys move focus to the pop-up for keyboard navigation. If no pop-up
                    ' exists yet, the resulting exception is swallowed.
                    _frm.Focus() : Exit Sub
                End If
                If e.KeyCode = Keys.Back Then
                    ' The flag covers the TextChanged caused by the deletion and is cleared on
                    ' KeyUp, so it lasts one key press.
                    _backSpacePressed = True : Exit Sub
                End If
                If e.KeyCode = Keys.Tab Then
                    Call SelectItem() : Exit Sub
                End If
                If e.KeyCode = Keys.Escape Then
                    If _frm Is Nothing = False Then
                        _frm.Hide()
                    End If
                End If
            Catch ex As Exception
            End Try
        End Sub
        Private Sub CustomerAccountComboBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
            _backSpacePressed = False
        End Sub
        Private Sub CustomerAccountComboBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Validated
            Try
                _frm.Hide()
            Catch ex As Exception
            End Try
        End Sub
        Private Sub _parentForm_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles _parentForm.Deactivate
            If Me._frm Is Nothing Then Exit Sub
            Dim f As Form = Form.ActiveForm
            ' Form.ActiveForm is Nothing only when none of this application's forms is active.
            ' Switching from the parent to the pop-up keeps it open; switching to another
            ' application hides it.
            If f Is Nothing Then
                Me._frm.Hide()
            End If
        End Sub
        Private Sub _parentForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles _parentForm.FormClosing
            If _frm Is Nothing = False Then
                ' The pop-up is closed with its owner so it does not outlive the form.
                _frm.Close()
            End If
        End Sub
        Private Sub _frm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _frm.KeyDown
            If e.KeyCode = Keys.Escape Then
                If _frm Is Nothing = False Then
                    _frm.Hide()
                End If
            End If
        End Sub
        Private Sub _frm_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles _frm.Deactivate
            If Me._frm Is Nothing Then Exit Sub
            Dim f As Form = Form.ActiveForm
            ' Same rule as the parent's Deactivate, so clicking back into the parent leaves the
            ' pop-up visible.
            If f Is Nothing Then
                Me._frm.Hide()
            End If
        End Sub
        ''' <summary>
        ''' Lets callers suppress reloading, filtering and showing the pop-up, for example while
        ''' setting Text in code.
        ''' </summary>
        Public Property DoNotShowDropDown() As Boolean
            Get
                Return _doNotShowDropDown
            End Get
            Set(ByVal value As Boolean)
                _doNotShowDropDown = value
            End Set
        End Property
        Private Structure ListItemStructure
            Dim AccRef As String
            Dim AccName As String
        End Structure
    End Class
End Namespace
