' Event-data classes that hand a grid DataRow to handlers along with flags a handler can change.
' Each keeps plain fields behind read/write properties and raises nothing itself; the only logic
' is in the defaults, and those differ between the two classes.
Namespace Windows.Forms.XGrid
    Public Class RowSelectorCheckStateChangeEventArgs
        Inherits EventArgs

        Private _selectedRow As Xceed.Grid.DataRow
        ''' <summary>
        ''' Checked starts True, so a handler that leaves it alone reports a checked state.
        ''' </summary>
        Private _checkState As Boolean = True
        ''' <summary>
        ''' Handled starts False here, unlike DeleteRowEventArgs, so a handler must set it
        ''' explicitly to mark the change handled.
        ''' </summary>
        Private _handled As Boolean = False

        Public Property Handled() As Boolean
            Get
                Return _handled
            End Get
            Set(ByVal value As Boolean)
                _handled = value
            End Set
        End Property

        Public Property Checked() As Boolean
            Get
                Return _checkState
            End Get
            Set(ByVal value As Boolean)
                _checkState = value

            End Set
        End Property

        Public Sub New(ByVal selectedRow As Xceed.Grid.DataRow)
            _selectedRow = selectedRow
        End Sub
        Public Property SelectedRow() As Xceed.Grid.DataRow
            Get
                Return _selectedRow
            End Get
            Set(ByVal value As Xceed.Grid.DataRow)
                _selectedRow = value
            End Set
        End Property

    End Class
    Public Class DeleteRowEventArgs
        Inherits EventArgs

        Private _selectedRow As Xceed.Grid.DataRow
        ''' <summary>
        ''' Starts True, so the delete counts as handled unless a handler sets it to False.
        ''' </summary>
        Private _handled As Boolean = True

        Public Property Handled() As Boolean
            Get
                Return _handled
            End Get
            Set(ByVal value As Boolean)
                _handled = value
            End Set
        End Property
        Public Sub New(ByVal selectedRow As Xceed.Grid.DataRow)
            _selectedRow = selectedRow
        End Sub
        Public Property SelectedRow() As Xceed.Grid.DataRow
            Get
                Return _selectedRow
            End Get
            Set(ByVal value As Xceed.Grid.DataRow)
                _selectedRow = value
            End Set
        End Property
    End Class
End Namespace
