''' <summary>
''' Collects a user name and password and connects the SageApplication to one company path.
''' InitializeForm must be called before the form is shown, because it supplies the application and
''' the path (passed as companyName) that OK uses. If Connect succeeds, DialogResult becomes OK and
''' the form closes. If Connect throws, the error goes to HandleError and the form stays open.
''' </summary>
Public Class SageLoginForm
    Inherits Obtaza.Windows.Forms.BaseForm

#Region " private variables "
    Private _companyPath As String
    Private _sageApplication As SageApplication
#End Region

#Region " constructor "
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
    End Sub
#End Region

#Region " public "
    Public Sub InitializeForm( _
      ByVal sageApp As SageApplication, _
      ByVal companyName As String)
        _companyPath = companyName
        _sageApplication = sageApp
    End Sub
#End Region

#Region " private "
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            _sageApplication.Connect( _
              txtUserName.Text, txtPassword.Text, _
              _companyPath)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            HandleError(ex)
        End Try
    End Sub
#End Region

End Class
