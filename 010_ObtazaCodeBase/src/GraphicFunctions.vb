' Captures the primary screen into a bitmap and saves it as JPEG. One method leaves the temporary
' file for the caller; the other reads its bytes back and deletes it. Both methods follow the same
' capture steps and dispose the drawing objects in their Finally blocks.
Imports System.IO
Imports System.Windows
Imports System.Drawing
Imports System.Drawing.Imaging

<Obsolete("This class is now obsolete, please use MyDateTime instead", False)> Public NotInheritable Class GraphicFunctions
    Public Shared Function GetCurrentScreenAsFile() As String
        Dim bit As Bitmap = Nothing
        Dim grap As Graphics = Nothing

        Try
            Dim rect As Rectangle = System.Windows.Forms.Screen.PrimaryScreen.Bounds
            bit = New Bitmap(rect.Width, System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height)
            grap = Graphics.FromImage(bit)
            ' Screen coordinate (0,0) is the top-left of the primary monitor, so the bitmap-sized
            ' block copied is exactly that monitor.
            grap.CopyFromScreen(0, 0, 0, 0, bit.Size)
            ' GetTempFileName creates an empty .tmp file, and the JPEG overwrites it. The path is
            ' returned, so deleting the file is left to the caller.
            Dim tempFile As String = Path.GetTempFileName
            bit.Save(tempFile, ImageFormat.Jpeg)
            Return tempFile
        Finally
            grap.Dispose()
            If bit IsNot Nothing Then bit.Dispose()
        End Try

    End Function
    ''' <summary>
    ''' Returns the bytes of a JPEG capture read back from a temporary file, which is then deleted.
    ''' </summary>
    Public Shared Function GetCurrentScreenAsByte() As Byte()
        Dim byteFigure() As Byte
        Dim grap As Graphics = Nothing
        Dim bit As Bitmap = Nothing
        Try
            Dim rect As Rectangle = System.Windows.Forms.Screen.PrimaryScreen.Bounds
            bit = New Bitmap(rect.Width, System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height)
            grap = Graphics.FromImage(bit)
            grap.CopyFromScreen(0, 0, 0, 0, bit.Size)
            Dim tempFile As String = Path.GetTempFileName
            bit.Save(tempFile, ImageFormat.Jpeg)
            Dim fileLocation As New System.IO.FileInfo(tempFile)
            Dim stream As System.IO.FileStream = fileLocation.OpenRead()
            Dim length As Long = stream.Length
            ' The upper bound is length minus one, so the array holds exactly length bytes.
            byteFigure = New Byte(CInt(length) - 1) {}
            stream.Read(byteFigure, 0, CInt(length))
            stream.Close()
            ' The file is deleted only on the success path; if any earlier step throws, the temp
            ' file stays on disk.
            File.Delete(tempFile)
            Return byteFigure
        Finally
            grap.Dispose()
            If bit IsNot Nothing Then bit.Dispose()
        End Try

    End Function

End Class
