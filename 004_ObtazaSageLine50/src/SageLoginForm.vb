Imports Obtaza.Common
Imports Obtaza.Windows.Forms

Public Class SageLoginForm
    Inherits BaseForm

    '' Company Name
    Private _companyPath As String
    '' Sage Application
    Private _sageApplication As SageApplication

#Region " Constructor "
    '' Constructor
    Public Sub New()
        MyBase.New()
        '
        ' Required for Windows Form Designer support
        '
        InitializeComponent()
    End Sub
#End Region

#Region " Methods "
    '' InitializeForm
    Public Sub InitializeForm(ByVal sageApp As SageApplication, ByVal companyName As String)
        ' The value passed here is the company path from the list, and it goes to Connect as the
        ' path.
        Me._companyPath = companyName
        Me._sageApplication = sageApp
    End Sub

    '' Button Ok Click
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            '' Test Connection
            Me._sageApplication.Connect(Me.txtUserName.Text, Me.txtPassword.Text, Me._companyPath)

            '' Set DialogResult to Ok
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            Me.HandleError(ex)
        End Try
    End Sub
#End Region

End Class
