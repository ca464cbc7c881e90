Imports System.Net
Imports System.Net.Mail

Namespace Windows.Forms
''' <summary>
''' Sends a mail through the server, port, SSL, credentials, delivery method and pickup folder of a
''' mail service.
''' </summary>
Public Class MailManager

    Private _attachment As Attachment

    Public Property Attachment() As Attachment
        Get
            Return _attachment
        End Get
        Set(ByVal value As Attachment)
            _attachment = value
        End Set
    End Property

    ''' <summary>
    ''' To and Cc hold addresses separated by ';'. The logged-on user's credentials are used when
    ''' UseNetworkCredential is set, otherwise UserName, Password and DomainName. A failure throws.
    ''' </summary>
    Public Function SendMail(ByVal service As MailService, ByVal subject As String, ByVal body As String) As Boolean
        Using message As New MailMessage()
            message.From = New MailAddress(service.FromAddress)
            For Each address As String In Split(service.ToAddresss, ";")
                If address.Trim <> String.Empty Then message.To.Add(address.Trim)
            Next
            For Each address As String In Split(service.CcAddress, ";")
                If address.Trim <> String.Empty Then message.CC.Add(address.Trim)
            Next
            message.Subject = subject
            message.Body = body
            message.IsBodyHtml = service.IsHtmlBody
            If _attachment IsNot Nothing Then message.Attachments.Add(_attachment)

            Dim client As New SmtpClient(service.ServerName, service.PortNumber)
            client.EnableSsl = service.SSLEnabled
            client.DeliveryMethod = CType(service.DeliveryMethod, SmtpDeliveryMethod)
            If client.DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory Then client.PickupDirectoryLocation = service.PickUpLocation
            If service.UseNetworkCredential Then
                client.Credentials = CredentialCache.DefaultNetworkCredentials
            Else
                client.Credentials = New NetworkCredential(service.UserName, service.Password, service.DomainName)
            End If
            client.Send(message)
        End Using
        Return True
    End Function

End Class
End Namespace
