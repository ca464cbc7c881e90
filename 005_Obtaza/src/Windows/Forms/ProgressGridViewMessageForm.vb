Namespace Windows.Forms
Public Class ProgressGridViewMessageForm
    Private _message As String
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Property Message() As String
        Get
            Return _message
        End Get
        Set(ByVal value As String)
            _message = value
        End Set
    End Property
    Private Sub ProgressGridViewMessageForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Message is copied into the text box only on Load, so setting it after the form is shown
        ' changes nothing.
        txtMessage.Text = Message

    End Sub
End Class
End Namespace
