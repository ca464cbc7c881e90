Namespace Windows.Forms
''' <summary>
''' The library's message boxes, titled with the product name of the running program.
''' </summary>
Public Class MyMessageBox

    Public Shared Sub Show(ByVal message As String)
        MessageBox.Show(message, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Public Shared Sub ErrorBox(ByVal message As String)
        MessageBox.Show(message, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Public Shared Function IsConfirmed(ByVal message As String) As Boolean
        Return MessageBox.Show(message, System.Windows.Forms.Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes
    End Function

    ''' <summary>
    ''' True when the user agrees to drop the unsaved changes.
    ''' </summary>
    Public Shared Function ConfirmCancel() As Boolean
        Return IsConfirmed("Changes have not been saved. Do you want to discard them?")
    End Function

End Class
End Namespace
