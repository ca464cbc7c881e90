Imports Infralution.Licensing

Public Class NewLicenseForm

    Private _parameterText As String = String.Empty
    Private _newLicenseKey As LicenseKey

    ''' <summary>
    ''' Filled only when the key entered is accepted by the licence provider and OK closes the form.
    ''' </summary>
    Public ReadOnly Property NewLicenseKey() As LicenseKey
        Get
            Return _newLicenseKey
        End Get
    End Property

    ''' <summary>
    ''' Keeps the licence parameter text the entered key is checked against and shows the product name.
    ''' </summary>
    Public Sub InitializeForm(ByVal parameterText As String, ByVal productName As String)
        _parameterText = parameterText
        Me.Text = String.Format("Enter License for: {0}", productName)
    End Sub

    Private Sub okButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles okButton.Click
        Dim license As EncryptedLicense = New EncryptedLicenseProvider().ValidateLicenseKey(_parameterText, Me.serialNoTextBox.Text.Trim)
        If license Is Nothing Then
            MessageBox.Show(New InvalidLicenseKeyException().Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        _newLicenseKey = New LicenseKey
        With _newLicenseKey
            .SerialNo = license.LicenseKey
            .ProductInfo = license.ProductInfo
            .CompanyName = Me.companyNameTextBox.Text.Trim
            .UserName = Me.userNameTextBox.Text.Trim
            .EMailAddress = Me.emailAddressTextBox.Text.Trim
        End With
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
