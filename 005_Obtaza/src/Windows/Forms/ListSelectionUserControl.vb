' Moves items between an available collection and a selected collection, one at a time or all at
' once, and shows each collection through its own BindingSource. The two ListItemCollection fields
' are the shared state. The list properties replace a field and rebind it, while InitializeControl
' binds whatever the fields already hold, so it must run before the lists appear if neither
' property was set. Each move adds the result of the item's Copy to the other collection, removes
' the original, then calls ResumeBinding on both sources. An ApplicationException from a move is
' shown through HandleError, and the cursor is reset to Default in every case.
Imports Obtaza.CodeBase

Namespace Windows.Forms
Public Class ListSelectionUserControl

    ''' <summary>
    ''' Backing collection for the available side; the AvailableList setter replaces it, and every
    ''' move handler reads and changes it.
    ''' </summary>
    Private _availableList As New ListItemCollection
    Private _selectedList As New ListItemCollection

#Region " Properties "
    Public Property AvailableListTitle() As String
        Get
            Return AvailableLabel.Text
        End Get
        Set(ByVal value As String)
            AvailableLabel.Text = value
        End Set
    End Property

    Public Property SelectedListTitle() As String
        Get
            Return SelectedLabel.Text
        End Get
        Set(ByVal value As String)
            SelectedLabel.Text = value
        End Set
    End Property


    ''' <summary>
    ''' Assigning swaps the collection the handlers change and points the binding source at it, so
    ''' the bound list shows the new contents at once.
    ''' </summary>
    Public Property SelectedList() As ListItemCollection
        Get
            Return _selectedList
        End Get
        Set(ByVal value As ListItemCollection)
            _selectedList = value
            SelectedListItemCollectionBindingSource.DataSource = _selectedList
        End Set
    End Property


    Public Property AvailableList() As ListItemCollection
        Get
            Return _availableList
        End Get
        Set(ByVal value As ListItemCollection)
            _availableList = value
            AvailableListItemCollectionBindingSource.DataSource = _availableList
        End Set
    End Property

#End Region

    ''' <summary>
    ''' The field initialisers alone don't reach the binding sources; this connects both sources to
    ''' the current fields.
    ''' </summary>
    Public Sub InitializeControl()
        SelectedListItemCollectionBindingSource.DataSource = _selectedList
        AvailableListItemCollectionBindingSource.DataSource = _availableList
    End Sub

#Region " Click EventHandlers "
    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            ' Current is the row selected in the available list; the cast assumes every bound
            ' entry is a ListItem.
            Dim li As ListItem = CType(AvailableListItemCollectionBindingSource.Current, ListItem)
            Try
                ' Any exception from Copy or Add is swallowed here, and the Remove below still
                ' runs.
                _selectedList.Add(CType(li.Copy, ListItem))
            Catch ex As Exception
            End Try
            _availableList.Remove(li)

            ' Both sources are resumed so each bound list redraws after the move.
            SelectedListItemCollectionBindingSource.ResumeBinding()
            AvailableListItemCollectionBindingSource.ResumeBinding()

        Catch ex As ApplicationException
            HandleError(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Me.Cursor = Cursors.WaitCursor
        Try

            ' Same flow as the add handler, reversed: the selected row is copied back to the
            ' available list and then removed.
            Dim li As ListItem = CType(SelectedListItemCollectionBindingSource.Current, ListItem)

            Try
                _availableList.Add(CType(li.Copy, ListItem))
            Catch ex As Exception
            End Try
            _selectedList.Remove(li)

            SelectedListItemCollectionBindingSource.ResumeBinding()
            AvailableListItemCollectionBindingSource.ResumeBinding()


        Catch ex As ApplicationException
            HandleError(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddAll.Click
        Me.Cursor = Cursors.WaitCursor

        Try
            ' The body runs once even when the list is empty; the inner catch absorbs whatever
            ' that pass raises and ends the loop.
            Do
                Try
                    ' Always takes index 0. With three items, each Remove shifts the next item to
                    ' the front, so three passes empty the list and the loop stops when Count
                    ' reaches 0.
                    Dim li As ListItem = _availableList(0)
                    _selectedList.Add(CType(li.Copy, ListItem))

                    _availableList.Remove(li)

                Catch ex As Exception
                    Exit Do
                End Try
            Loop Until _availableList.Count <= 0

            SelectedListItemCollectionBindingSource.ResumeBinding()
            AvailableListItemCollectionBindingSource.ResumeBinding()

        Catch ex As ApplicationException
            HandleError(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAll.Click
        Me.Cursor = Cursors.WaitCursor

        Try
            ' Mirrors the add-all loop in the other direction; an empty selected list still enters
            ' once and leaves through the catch.
            Do
                Try
                    Dim li As ListItem = _selectedList(0)
                    _availableList.Add(CType(li.Copy, ListItem))

                    _selectedList.Remove(li)

                Catch ex As Exception
                    Exit Do
                End Try
            Loop Until _selectedList.Count <= 0

            SelectedListItemCollectionBindingSource.ResumeBinding()
            AvailableListItemCollectionBindingSource.ResumeBinding()

        Catch ex As ApplicationException
            HandleError(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' Shows only the exception's Message text through MyMessageBox.ErrorBox.
    ''' </summary>
    Private Sub HandleError(ByVal ex As Exception)
        MyMessageBox.ErrorBox(ex.Message)
    End Sub
End Class
End Namespace
