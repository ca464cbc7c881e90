''' <summary>
''' Holds license record fields as strings, each defaulting to empty, serialized to XML by
''' LincenseManager.
''' </summary>
Public Class LicenseKey
    Public SerialNo As String = String.Empty
    Public CompanyName As String = String.Empty
    Public UserName As String = String.Empty
    Public ProductName As String = String.Empty
    Public EMailAddress As String = String.Empty
    Public ProductInfo As String = String.Empty

End Class
