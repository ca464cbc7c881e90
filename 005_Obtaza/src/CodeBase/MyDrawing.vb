Namespace CodeBase
    Public Class MyDrawing

        ''' <summary>
        ''' Captures only the primary screen as JPEG into a new temp file, which the caller then
        ''' owns. The file keeps its .tmp extension.
        ''' </summary>
        Public Shared Function GetCurrentScreenAsFile() As String
            Dim objGraphics As Drawing.Graphics = Nothing
            Dim bmp As Drawing.Bitmap = Nothing

            Try
                'Create Graphics Object to save the Screen 
                bmp = New Drawing.Bitmap(Windows.Forms.Screen.PrimaryScreen.Bounds.Width, Windows.Forms.Screen.PrimaryScreen.Bounds.Height)
                ' Drawing onto the bitmap through this Graphics object is what fills it with the
                ' screen contents.
                objGraphics = Drawing.Graphics.FromImage(bmp)

                'Copy Image.
                objGraphics.CopyFromScreen(0, 0, 0, 0, bmp.Size)

                'Return the image.
                Dim fileName As String = IO.Path.GetTempFileName
                ' Overwrites the empty file that GetTempFileName has already created.
                bmp.Save(fileName, Drawing.Imaging.ImageFormat.Jpeg)
                Return fileName
            Finally
                objGraphics.Dispose()
                If bmp IsNot Nothing Then bmp.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Same capture as above, but the JPEG bytes are read back from the temp file and returned.
        ''' </summary>
        Public Shared Function GetCurrentScreenAsByte() As Byte()

            Dim objGraphics As Drawing.Graphics = Nothing
            Dim bmp As Drawing.Bitmap = Nothing
            Try

                'Create Graphics Object to save the Screen 
                bmp = New Drawing.Bitmap(Windows.Forms.Screen.PrimaryScreen.Bounds.Width, Windows.Forms.Screen.PrimaryScreen.Bounds.Height)
                objGraphics = Drawing.Graphics.FromImage(bmp)

                'Copy Image.
                objGraphics.CopyFromScreen(0, 0, 0, 0, bmp.Size)

                'Return the image.
                Dim fileName As String = IO.Path.GetTempFileName
                bmp.Save(fileName, Drawing.Imaging.ImageFormat.Jpeg)

                Dim info As New IO.FileInfo(fileName)
                Dim stream As IO.FileStream = info.OpenRead

                Dim length As Long = stream.Length
                Dim bytes As Byte() = New Byte(length - 1) {}
                stream.Read(bytes, 0, length)
                stream.Close()
                IO.File.Delete(fileName)
                Return bytes
            Finally
                objGraphics.Dispose()
                If bmp IsNot Nothing Then bmp.Dispose()
            End Try
        End Function


    End Class
End Namespace
