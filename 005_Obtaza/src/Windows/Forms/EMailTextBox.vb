Option Strict On
Option Explicit On

Namespace Windows.Forms
    ''' <summary>
    ''' Text box that selects its contents on entry, clears them on Escape, and checks for a rough
    ''' e-mail shape when focus leaves, reporting failures through OnValidatingError.
    ''' </summary>
    Public Class EMailTextBox
        Inherits System.Windows.Forms.TextBox


        Private Class InvalidEMailAddressException
            Inherits System.Exception
            Public Overrides ReadOnly Property Message() As String
                Get
                    Return "Invalid E-Mail Address"
                End Get
            End Property
        End Class


        ''' <summary>
        ''' Receives either the fixed-message exception for a badly shaped address or any exception
        ''' thrown while checking.
        ''' </summary>
        Public Event OnValidatingError(ByVal ex As System.Exception)

        Private Sub EMailTextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
            ' Selecting everything on entry makes the first keystroke replace the old address.
            Me.Select(0, Text.Length)
        End Sub

        Private Sub EMailTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
            Debug.WriteLine(Asc(e.KeyChar))
            ' Character code 27 is Escape, which clears the box.
            If Asc(e.KeyChar) = 27 Then
                Text = ""
            End If
        End Sub

        Private Sub EMailTextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Validating
            Try
                ' An empty or blank entry passes validation.
                If Text.Trim() = "" Then Exit Sub
                ' The first "@" must not be the first character.
                Dim pos As Integer = Text.IndexOf("@")
                If pos > 0 Then
                    Dim dotPos As Integer = Text.LastIndexOf(".")
                    If dotPos > pos AndAlso dotPos < Text.Length - 1 Then Exit Sub
                End If
                RaiseEvent OnValidatingError(New InvalidEMailAddressException())
                ' Cancelling validation keeps focus in the box until the address is corrected or
                ' cleared.
                e.Cancel = True
            Catch ex As Exception
                ' Here e.Cancel stays unchanged, so focus may still move on.
                RaiseEvent OnValidatingError(ex)
            Finally

            End Try
        End Sub
    End Class
End Namespace
