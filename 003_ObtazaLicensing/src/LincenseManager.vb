' Manages a product's license. It reads a parameter text from license.lic in the product directory
' and loads an encrypted license record from a .Settings file under common application data. It
' checks that record's serial number with EncryptedLicenseProvider and, on first success, asks the
' user to accept the license agreement, recording acceptance in a per-user XML file.
' GenerateNewLicense and UpdateLicenseKey obtain new serials and persist them through
' SaveLicenseFile. UpdateLicenseKey runs ValidateLicense first, so it needs a valid stored
' license.
Imports System.Text

Imports System.Xml
Imports System.Security.Cryptography
Imports System.Xml.Serialization
Imports System.IO

Imports Obtaza.Security

Imports Infralution.Licensing

''' <summary>
''' Validate or update license keys
''' </summary>
''' <remarks></remarks>
Public NotInheritable Class LincenseManager
    ''' <summary>
    ''' Caches the license.lic contents; an empty value means not yet read, so an empty file is
    ''' re-read on every access.
    ''' </summary>
    Private _parameterText As String = String.Empty
    Private _licenseKey As LicenseKey
    ''' <summary>
    ''' Supplies the DirectoryPath and ProductName used to build every file path in this class.
    ''' </summary>
    Private _productInfo As ApplicationServices.AssemblyInfo

#Region "Constructors"

    Public Sub New(ByVal productInfo As ApplicationServices.AssemblyInfo)
        _productInfo = productInfo
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Stays Nothing until ValidateLicense succeeds or GenerateNewLicense completes.
    ''' </summary>
    Public ReadOnly Property LicenseKey() As LicenseKey
        Get
            Return _licenseKey
        End Get
    End Property

    Public ReadOnly Property ParameterText() As String
        Get
            ' Lazy load: the file is read on first access and the cached text is returned
            ' afterwards.
            If _parameterText = String.Empty Then
                ' file license.lic is your magic parameter file you won't allow users to access.
                Dim fileName As String = _
                    String.Format("{0}\license.lic", _
                                  _productInfo.DirectoryPath)

                ' Throws a licensing-specific exception before any file I/O is attempted.
                If Not File.Exists(fileName) Then
                    Throw New LicenseParameterFileMissingException()
                End If

                Dim reader As TextReader = Nothing

                Try
                    reader = File.OpenText(fileName)
                    _parameterText = reader.ReadToEnd
                Catch ex As Exception
                    Throw ex
                Finally
                    If Not reader Is Nothing Then
                        reader.Close()
                    End If
                    If Not reader Is Nothing Then
                        reader.Dispose()
                    End If
                End Try
            End If

            Return _parameterText
        End Get
    End Property

#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Checks for the presence of a valid license file
    ''' </summary>
    ''' <returns>True if a valid license file is found</returns>
    ''' <remarks></remarks>
    Public Function ValidateLicense() As Boolean
        ' A missing settings file gives Nothing and a False result rather than an exception.
        Dim localInfo As LicenseKey = Me.LoadLicenseFile()
        If localInfo Is Nothing Then
            Return False
        End If

        ' validate license key
        Dim provider As EncryptedLicenseProvider
        Dim license As EncryptedLicense

        provider = New EncryptedLicenseProvider()
        license = provider.ValidateLicenseKey(Me.ParameterText, _
                                              localInfo.SerialNo)

        ' Nothing means the stored serial does not validate against the parameter text.
        If license Is Nothing Then
            Return False
        End If

        ' Set only after validation, so the LicenseKey property never holds a record that failed
        ' the check.
        _licenseKey = localInfo

        ' Check license agreeement
        Me.ShowLicenseAgreementIfRequired()

        Return True

    End Function

    Public Sub GenerateNewLicense()
        Dim licensingForm As New NewLicenseForm()

        licensingForm.InitializeForm(Me.ParameterText, _
                                     _productInfo.ProductName)

        ' Any result other than OK, including closing the dialog, aborts before anything is saved.
        If licensingForm.ShowDialog() <> DialogResult.OK Then
            Throw New LicenseCancelledException()
        End If

        ' Whatever the form reports as NewLicenseKey becomes the current key and is written to the
        ' settings file.
        _licenseKey = licensingForm.NewLicenseKey
        Me.SaveLicenseFile(_licenseKey)

    End Sub

    Private Sub ShowLicenseAgreementIfRequired()
        ' Check if user has accepted license agreement
        Dim fileName As String = "{0}\{1}LicenseAgreed.xml"
        ' Per-user path: for product "Foo" the file is FooLicenseAgreed.xml in the user's
        ' application data folder; only its existence is checked, never its content.
        fileName = String.Format(fileName, _
                                 Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), _
                                 _productInfo.ProductName)

        If (File.Exists(fileName)) Then
            Return
        End If

        ' Pop the license agreement form
        Dim form As New AcceptLicenseAgreementForm
        form.InitializeForm(_productInfo.ProductName)
        If (form.ShowDialog() <> DialogResult.OK) Then
            ' Opps! license agreement not accepted, You can not go forward. sorry!
            Throw New Exception("The application cannot start if license terms and conditions are not agreed!")
        End If

        ' Formatted with the current culture; nothing in this class reads the date back.
        Dim date1 As String = System.DateTime.Now.ToString()
        Dim dateContent As New StringBuilder

        ' Chr(34) supplies the double quotes, giving <?xml version="1.0" encoding="utf-8" ?>.
        dateContent.AppendLine(String.Format("<?xml version={0}1.0{0} encoding={0}utf-8{0} ?>", Chr(34)))
        dateContent.AppendLine("<LicenseAgreed>")
        dateContent.AppendLine(String.Format("   <Date>{0}</Date>", date1))
        dateContent.AppendLine("</LicenseAgreed>")

        File.WriteAllText(fileName, dateContent.ToString())
    End Sub


    Public Sub UpdateLicenseKey(ByVal serialNo As String)
        Dim provider As EncryptedLicenseProvider
        Dim license As EncryptedLicense

        ' ValidateLicense loads _licenseKey and may show the agreement dialog; if it fails there
        ' is no current license to upgrade.
        If Me.ValidateLicense() Then
            provider = New EncryptedLicenseProvider()
            license = provider.ValidateLicenseKey(Me.ParameterText, _
                                                  serialNo)

            If license Is Nothing Then
                Throw New InvalidLicenseKeyException
            End If

            ' An upgrade must change ProductInfo; a serial carrying the same ProductInfo as the
            ' stored one is rejected as bringing nothing new.
            If _licenseKey.ProductInfo = license.ProductInfo Then
                Throw New NothingToUpgradeException()
            Else
                ' Only SerialNo and ProductInfo change; user name, company and email stay as
                ' stored.
                Me._licenseKey.SerialNo = license.LicenseKey
                Me._licenseKey.ProductInfo = license.ProductInfo
                Me.SaveLicenseFile(_licenseKey)
            End If
        Else
            Throw New LicenseFileMissingException()
        End If
    End Sub

    ''' <summary>
    ''' Builds a separate encrypted copy, so the caller's LicenseKey keeps its plain-text values.
    ''' </summary>
    Public Sub SaveLicenseFile(ByVal newInfo As LicenseKey)
        Dim fileName As String = Me.GetLocalLicenseFileLocation()
        Dim info As New LicenseKey

        If File.Exists(fileName) Then
            File.Delete(fileName)
        End If

        Dim security As New DataProtectionService
        With info
            ' The name comes from the assembly info, not from newInfo, so the stored name matches
            ' the running product.
            .ProductName = security.Encrypt(Me._productInfo.ProductName)
            .SerialNo = security.Encrypt(newInfo.SerialNo)
            .UserName = security.Encrypt(newInfo.UserName)
            .ProductInfo = security.Encrypt(newInfo.ProductInfo)
            .EMailAddress = security.Encrypt(newInfo.EMailAddress)
            .CompanyName = security.Encrypt(newInfo.CompanyName)
        End With

        ' The path is recomputed here; it equals fileName because both come from
        ' GetLocalLicenseFileLocation.
        Dim writer As New XmlTextWriter(Me.GetLocalLicenseFileLocation(), _
                                        Encoding.UTF8)

        Dim serializer As New XmlSerializer(GetType(LicenseKey))
        serializer.Serialize(writer, info)

        writer.Close()

    End Sub

#End Region

#Region "Private Functions"
    ''' <summary>
    ''' Load license information 
    ''' </summary>
    ''' <returns>A <c>LicenseKey</c> if file exists. Null Otherwise</returns>
    ''' <remarks></remarks>
    Private Function LoadLicenseFile() As LicenseKey
        ' Returns Nothing when the file is absent; deserialization or decryption errors are not
        ' caught here.
        Dim fileName As String = Me.GetLocalLicenseFileLocation()

        Dim info As LicenseKey = Nothing
        If File.Exists(fileName) Then
            Dim reader As New XmlTextReader(fileName)
            ' With no resolver, the reader does not fetch external DTDs or entities referenced by
            ' the file.
            reader.XmlResolver = Nothing
            Dim serializer As New XmlSerializer(GetType(LicenseKey))
            Dim licenseKeyDetails As LicenseKey

            licenseKeyDetails = CType(serializer.Deserialize(reader), LicenseKey)

            reader.Close()

            info = New LicenseKey

            Dim security As New DataProtectionService

            ' The encrypted product name in the file is ignored; the running product's name is
            ' used instead.
            info.ProductName = _productInfo.ProductName
            info.SerialNo = security.Decrypt(licenseKeyDetails.SerialNo)
            info.UserName = security.Decrypt(licenseKeyDetails.UserName)
            info.CompanyName = security.Decrypt(licenseKeyDetails.CompanyName)
            info.EMailAddress = security.Decrypt(licenseKeyDetails.EMailAddress)
            info.ProductInfo = security.Decrypt(licenseKeyDetails.ProductInfo)
        End If

        Return info
    End Function

    ''' <summary>
    ''' A machine-wide location shared by all users, for example Foo.Settings in the common
    ''' application data folder for product "Foo".
    ''' </summary>
    Private Function GetLocalLicenseFileLocation() As String
        Dim targetDirectory As String = _
            Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)

        Dim localLicenseFileLoc As String = _
            String.Format("{0}\{1}.Settings", _
                          targetDirectory, _
                          _productInfo.ProductName)

        Return localLicenseFileLoc
    End Function
#End Region

End Class
