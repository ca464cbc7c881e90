Namespace Windows.Forms
''' <summary>
''' Dialog around MailServerTestUserControl; the control's Close button ends it with Cancel.
''' </summary>
Public Class MailServerTestForm
    Inherits Obtaza.Windows.Forms.BaseForm

    Friend WithEvents MailServerTestUserControl1 As MailServerTestUserControl

    Public Sub New()
        MailServerTestUserControl1 = New MailServerTestUserControl
        MailServerTestUserControl1.Dock = DockStyle.Fill
        Me.ClientSize = MailServerTestUserControl1.Size
        Me.Controls.Add(MailServerTestUserControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Test Mail Server"
    End Sub

    Public Sub InitializeForm(ByVal service As MailService)
        MailServerTestUserControl1.InitializeControl(service)
    End Sub

End Class
End Namespace
