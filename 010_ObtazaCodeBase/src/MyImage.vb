' Decodes a Base64 string into an Image, optionally saving it to a file as JPEG or in a given
' format before returning it. All three overloads share the same decode path. Each wraps any
' failure in a plain Exception that carries only the original message.
Imports System.Drawing.Imaging
Imports System.IO

Public Class MyImage
    Public Shared Function Convert(ByVal base64String As String) As Image
        Try
            Dim bytes() As Byte = System.Convert.FromBase64String(base64String)
            Dim msNew As New MemoryStream(bytes, 0, bytes.Length)
            ' The constructor already holds the bytes. Write rewrites them in place and leaves
            ' Position at the end, so Position must be reset to 0 before decoding.
            msNew.Write(bytes, 0, bytes.Length)
            msNew.Position = 0
            ' The MemoryStream is left open, because the returned Image may read from it later.
            Return Image.FromStream(msNew, True)
        Catch ex As Exception
            Throw New Exception(String.Format("Unable to convert string to image. Error:{0}", ex.Message))
        End Try
    End Function
    Public Shared Function Convert(ByVal base64String As String, ByVal fileName As String) As Image
        Try
            Dim bytes() As Byte = System.Convert.FromBase64String(base64String)
            Dim figure As Image
            Dim msNew As New MemoryStream(bytes, 0, bytes.Length)
            msNew.Write(bytes, 0, bytes.Length)
            msNew.Position = 0
            figure = Image.FromStream(msNew, True)
            ' Always saves as JPEG, whatever extension fileName has.
            figure.Save(fileName, ImageFormat.Jpeg)
            Return figure
        Catch ex As Exception

            Throw New Exception(String.Format("Unable to convert string to image. Error:{0}", ex.Message))
        End Try
    End Function
    Public Shared Function Convert(ByVal base64String As String, ByVal fileName As String, ByVal format As ImageFormat) As Image
        Try
            Dim bytes() As Byte = System.Convert.FromBase64String(base64String)
            Dim figure As Image
            Dim msNew As New MemoryStream(bytes, 0, bytes.Length)
            msNew.Write(bytes, 0, bytes.Length)
            msNew.Position = 0
            figure = Image.FromStream(msNew, True)
            figure.Save(fileName, format)
            Return figure
        Catch ex As Exception
            Throw New Exception(String.Format("Unable to convert string to image. Error:{0}", ex.Message))
        End Try
    End Function
End Class
