' Carries the result of a browse action from the code that raises the event to its handlers. It
' holds a cancel flag, one path, an array of paths, a colour and a font, each kept in a private
' field behind a plain read/write property with no checks.
Namespace Windows.Forms
Public Class BrowseButtonEventArgs
  Inherits EventArgs

#Region " Class Member Declarations "
  ''' <summary>
  ''' Stays False until a setter changes it, so handlers that never set it report "not cancelled".
  ''' </summary>
  Private _cancelIsPressed As Boolean
  Private _selectedPath As String
  ''' <summary>
  ''' Stays Nothing until assigned, so readers should not assume an empty array.
  ''' </summary>
  Private _selectedPaths As String()
  Private _selectedColor As Drawing.Color
  Private _selectedFont As Drawing.Font
#End Region

#Region " Properties "
  Public Property IsCancelled() As Boolean
    Get
      Return _cancelIsPressed
    End Get
    Set(ByVal value As Boolean)
      _cancelIsPressed = value
    End Set
  End Property

  Public Property SelectedPath() As String
    Get
      Return _selectedPath
    End Get
    Set(ByVal value As String)
      _selectedPath = value
    End Set
  End Property

  Public Property SelectedPaths() As String()
    Get
      Return _selectedPaths
    End Get
    Set(ByVal value As String())
      _selectedPaths = value
    End Set
  End Property

  Public Property SelectedColor() As Drawing.Color
    Get
      Return _selectedColor
    End Get
    Set(ByVal value As Drawing.Color)
      _selectedColor = value
    End Set
  End Property
  Public Property SelectedFont() As Drawing.Font
    Get
      Return _selectedFont
    End Get
    Set(ByVal value As Drawing.Font)
      _selectedFont = value
    End Set
  End Property
#End Region
End Class
End Namespace
