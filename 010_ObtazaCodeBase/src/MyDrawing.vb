' Captures the primary screen into a Bitmap of the same size and saves it as a JPEG to a new temp
' file. GetCurrentScreenAsFile returns that file's path and leaves the file in place.
' GetCurrentScreenAsByte reads the file back into a byte array and then deletes it. Both dispose
' the Graphics and Bitmap in Finally blocks.
Imports System
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms

Public Class MyDrawing

    ''' <summary>
    ''' Save current screen to target file
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function GetCurrentScreenAsFile() As String
        Dim graphicObject As Graphics = Nothing
        Dim bitMapImage As Bitmap = Nothing
        Try
            bitMapImage = New Bitmap(Screen.PrimaryScreen.Bounds.Width, Screen.PrimaryScreen.Bounds.Height)
            graphicObject = Graphics.FromImage(bitMapImage)
            ' Copies from the screen origin into the bitmap's top-left corner, covering the full
            ' bitmap size.
            graphicObject.CopyFromScreen(0, 0, 0, 0, bitMapImage.Size)
            Dim fName As String = Path.GetTempFileName()
            bitMapImage.Save(fName, Imaging.ImageFormat.Jpeg)
            Return fName
        Finally
            graphicObject.Dispose()
            If bitMapImage IsNot Nothing Then bitMapImage.Dispose()
        End Try

    End Function

    Public Shared Function GetCurrentScreenAsByte() As Byte()
        Dim graphicObject As Graphics = Nothing
        Dim bitMapImage As Bitmap = Nothing
        Try
            bitMapImage = New Bitmap(Screen.PrimaryScreen.Bounds.Width, Screen.PrimaryScreen.Bounds.Height)
            graphicObject = Graphics.FromImage(bitMapImage)
            graphicObject.CopyFromScreen(0, 0, 0, 0, bitMapImage.Size)
            Dim fName As String = Path.GetTempFileName()
            bitMapImage.Save(fName, Drawing.Imaging.ImageFormat.Jpeg)
            Dim thisFileInfo As New FileInfo(fName)
            Dim fileStream As FileStream = thisFileInfo.OpenRead()
            Dim fileLength As Long = fileStream.Length
            ' VB array bounds are inclusive, so an upper bound of length minus one gives exactly
            ' fileLength elements.
            Dim fileBytes(CInt(fileLength) - 1) As Byte
            fileStream.Read(fileBytes, 0, CInt(fileLength))
            fileStream.Close()
            File.Delete(fName)

            Return fileBytes

        Finally
            graphicObject.Dispose()
            If bitMapImage IsNot Nothing Then bitMapImage.Dispose()
        End Try

    End Function

End Class
