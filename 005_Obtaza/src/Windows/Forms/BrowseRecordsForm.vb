' Initializes the form via its boolean overload, then sets view display mode.
Imports DevExpress.XtraEditors
Namespace Windows.Forms
Public Class BrowseRecordsForm

    Public Overloads Sub InitializeForm()
        InitializeForm(True)
        FormMode = FormDisplayMode.View
    End Sub

End Class
End Namespace
