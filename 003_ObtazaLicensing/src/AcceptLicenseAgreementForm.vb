Public Class AcceptLicenseAgreementForm

    ''' <summary>
    ''' The agreement text is loaded from the embedded RTF resource on every construction. The
    ''' caller treats only DialogResult.OK, set by the "I Agree" button, as acceptance.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.licenseAgreementTextBox.Rtf = My.Resources.License4Development_v1
    End Sub

    ''' <summary>
    ''' Changes only the window title. Call it before ShowDialog so the product name is visible.
    ''' </summary>
    Public Sub InitializeForm(ByVal productName As String)
        Me.Text = String.Format("Accept License Agreement for: {0}", productName)
    End Sub

End Class
