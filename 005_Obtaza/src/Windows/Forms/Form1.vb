' Declares a class whose OK-button click handler takes no action.
Namespace Windows.Forms
Public Class Form1

    ''' <summary>
    ''' The Handles clause, not the method name, binds this to btnOK's Click event.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

    End Sub
End Class
End Namespace
