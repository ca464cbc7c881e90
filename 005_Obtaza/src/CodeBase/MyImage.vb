Imports System.Drawing.Imaging
Imports System.IO

Namespace CodeBase
    ''' <summary>
    ''' Decodes base64 text into an Image. Every failure is rewrapped as a plain Exception that
    ''' keeps only the original message text.
    ''' </summary>
    Public Class MyImage

        ''' <summary>
        ''' Return image from the specified base64 string
        ''' </summary>
        ''' <param name="base64String"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Convert(ByVal base64String As String) As Drawing.Image
            Try
                ' Text that is not valid base64 throws here and ends up in the catch.
                Dim bytes As Byte() = System.Convert.FromBase64String(base64String)

                ' The stream is not closed, because GDI+ needs it to stay open for as long as the
                ' image is in use.
                Dim stream As New MemoryStream(bytes, 0, bytes.Length)
                stream.Write(bytes, 0, bytes.Length)
                stream.Position = 0
                ' True turns on embedded colour management.
                Return Drawing.Image.FromStream(stream, True)
            Catch ex As Exception
                Throw New Exception(String.Format("Unable to convert string to image. Error:{0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Return image from the specified base64 string and write the image to the specified file
        ''' name
        ''' </summary>
        ''' <param name="base64String"></param>
        ''' <param name="fileName"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Convert(ByVal base64String As String, ByVal fileName As String) As Drawing.Image
            Try
                Dim bytes As Byte() = System.Convert.FromBase64String(base64String)

                Dim stream As New System.IO.MemoryStream(bytes, 0, bytes.Length)
                stream.Write(bytes, 0, bytes.Length)
                stream.Position = 0
                Dim image As Drawing.Image = Drawing.Image.FromStream(stream, True)

                ' Always saved as JPEG, whatever the source format or fileName's extension. The
                ' image is also returned, still open.
                image.Save(fileName, Drawing.Imaging.ImageFormat.Jpeg)
                Return image

            Catch ex As Exception
                Throw New Exception(String.Format("Unable to convert string to image. Error:{0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Return image from the specified base64 string and write the image to the specified format.
        ''' </summary>
        ''' <param name="base64String"></param>
        ''' <param name="format"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Convert(ByVal base64String As String, ByVal fileName As String, ByVal format As Drawing.Imaging.ImageFormat) As Drawing.Image

            Try
                Dim bytes As Byte() = System.Convert.FromBase64String(base64String)

                Dim stream As New System.IO.MemoryStream(bytes, 0, bytes.Length)
                stream.Write(bytes, 0, bytes.Length)
                stream.Position = 0

                Dim image As Drawing.Image = Drawing.Image.FromStream(stream, True)
                ' The caller chooses the format; fileName's extension plays no part in it.
                image.Save(fileName, format)
                Return image

            Catch ex As Exception
                Throw New Exception(String.Format("Unable to convert string to image. Error:{0}", ex.Message))
            End Try
        End Function
    End Class
End Namespace
