Imports System.IO
Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices
Imports Obtaza.Licensing
Imports Xunit

<Assembly: AssemblyProduct("ObtazaLicensingTests")>

Public Class LicenseTests
    Private ReadOnly _info As New AssemblyInfo(GetType(LicenseTests).Assembly)
    Private ReadOnly _licenseFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "ObtazaLicensingTests.Settings")
    Private ReadOnly _parameterFile As String = Path.Combine(_info.DirectoryPath, "license.lic")

    ' Answers the next modal dialog by clicking the named button once it shows.
    Private Shared Sub ClickWhenShown(ByVal buttonName As String)
        Dim handler As EventHandler = Nothing
        handler = Sub(s, e)
                      For Each f As Form In Application.OpenForms
                          If f.Modal Then
                              RemoveHandler Application.Idle, handler
                              CType(f.Controls(buttonName), Button).PerformClick()
                              Return
                          End If
                      Next
                  End Sub
        AddHandler Application.Idle, handler
    End Sub

    <Fact>
    Public Sub ValidationRefusesAtEveryStep()
        File.Delete(_licenseFile)
        File.Delete(_parameterFile)
        Dim manager As New LincenseManager(_info)
        Assert.False(manager.ValidateLicense())
        Assert.Throws(Of LicenseFileMissingException)(Sub() manager.UpdateLicenseKey("KEY"))

        manager.SaveLicenseFile(New LicenseKey With {.SerialNo = "ABC", .UserName = "Ann"})
        Assert.Contains("<SerialNo>QQBCAEMA</SerialNo>", File.ReadAllText(_licenseFile))
        Assert.Throws(Of LicenseParameterFileMissingException)(Function() manager.ValidateLicense())

        File.WriteAllText(_parameterFile, "parameters")
        Try
            Assert.False(New LincenseManager(_info).ValidateLicense())
            Assert.Null(manager.LicenseKey)
        Finally
            File.Delete(_parameterFile)
            File.Delete(_licenseFile)
        End Try
    End Sub

    <Fact>
    Public Sub NewLicenseDialogCancelledIsRefused()
        File.WriteAllText(_parameterFile, "parameters")
        Try
            ClickWhenShown("cancelLicenseButton")
            Assert.Throws(Of LicenseCancelledException)(Sub() Call New LincenseManager(_info).GenerateNewLicense())
        Finally
            File.Delete(_parameterFile)
        End Try
    End Sub

    <Fact>
    Public Sub AgreementIsAcceptedOnlyByIAgree()
        Using form As New AcceptLicenseAgreementForm()
            form.InitializeForm("Product")
            Assert.Equal("Accept License Agreement for: Product", form.Text)
            ClickWhenShown("agreeButton")
            Assert.Equal(DialogResult.OK, form.ShowDialog())
            ClickWhenShown("denyButton")
            Assert.Equal(DialogResult.Cancel, form.ShowDialog())
        End Using
    End Sub
End Class
