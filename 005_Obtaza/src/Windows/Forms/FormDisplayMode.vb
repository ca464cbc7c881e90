' Names three form modes, View, Add and Edit; View is 0, the default.
Namespace Windows.Forms
    Public Enum FormDisplayMode
        View
        Add
        Edit
    End Enum
End Namespace
