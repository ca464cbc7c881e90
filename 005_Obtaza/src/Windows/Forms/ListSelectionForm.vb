' Wraps listSelectionControl in a form. The four properties read and write the control's titles
' and lists directly, so the form keeps no values of its own. InitializeForm first runs the
' InitializeForm(True) overload, then the control's own InitializeControl, and finally sets the
' form to Add mode.
Imports Obtaza.ApplicationSpecific
Imports Obtaza.WinForms
Imports Obtaza.CodeBase
Namespace Windows.Forms
Public Class ListSelectionForm

#Region "Properties Exposed To The Outside World"
    Public Property AvailableListTitle() As String
        Get
            Return listSelectionControl.AvailableListTitle
        End Get
        Set(ByVal Value As String)
            listSelectionControl.AvailableListTitle = Value
        End Set
    End Property
    Public Property SelectedListTitle() As String
        Get
            Return listSelectionControl.SelectedListTitle
        End Get
        Set(ByVal Value As String)
            listSelectionControl.SelectedListTitle = Value
        End Set
    End Property
    Public Property SelectedList() As ListItemCollection
        Get
            Return listSelectionControl.SelectedList
        End Get
        Set(ByVal list As ListItemCollection)
            listSelectionControl.SelectedList = list
        End Set
    End Property
    Public Property AvailableList() As ListItemCollection
        Get
            Return listSelectionControl.AvailableList
        End Get
        Set(ByVal list As ListItemCollection)
            listSelectionControl.AvailableList = list
        End Set
    End Property
#End Region
    Public Overloads Sub InitializeForm()
        InitializeForm(True)
        listSelectionControl.InitializeControl()
        Me.FormMode = FormDisplayMode.Add
    End Sub
End Class
End Namespace
