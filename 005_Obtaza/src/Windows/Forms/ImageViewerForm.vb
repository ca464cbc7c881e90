' Hosts an image viewer whose toolbar handlers each pass one action to ImageControl1: opening a
' file, zooming, rotating, showing the actual size, stretching and fitting to the screen. Images
' reach the control only through LoadImage, which is called either from the open dialog or from
' InitializeForm when a caller already has a path. Each handler that has a Try calls CursorBusy
' before its work and CursorDefault in Finally. It sends any exception to HandleError instead of
' letting it leave the event.
Imports System.Drawing.Printing
Imports Obtaza.WinForms
Namespace Windows.Forms
Public Class ImageViewerForm

    Private Sub toolOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolOpen.Click
        Try
            CursorBusy()

            With OpenFileDialog1
                .CheckFileExists = True
                .CheckPathExists = True
                .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyPictures
                .Multiselect = False
                ' The filter accepts any file, so a file that is not an image gets past the dialog
                ' and fails only when LoadImage builds the Bitmap.
                .Filter = "*.* (Pick a valid image file)| *.*"
                If .ShowDialog() = DialogResult.OK Then
                    ' LoadImage catches its own exceptions, so a bad file is reported inside it
                    ' and this handler's Catch only sees failures from the dialog itself.
                    LoadImage(.FileName)
                End If
            End With
        Catch exception As Exception
            HandleError(exception)
        Finally
            CursorDefault()
        End Try
    End Sub
    Private Sub LoadImage(ByVal imageFileName As String)
        Try
            CursorBusy()
            ' The Bitmap constructor throws for a missing path or a file it cannot decode. The
            ' assignment below is then skipped, so the control keeps whatever image it had, and
            ' HandleError receives the exception.
            Dim image As Bitmap = New Bitmap(imageFileName)
            ImageControl1.Image = image
        Catch exception As Exception
            HandleError(exception)
        Finally
            CursorDefault()
        End Try
    End Sub

#Region "Button Functionality"
    Private Sub toolZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolZoomIn.Click
        Try
            CursorBusy()
            ImageControl1.ZoomIn()
        Catch exception As Exception
            HandleError(exception)
        Finally
            CursorDefault()
        End Try
    End Sub
    Private Sub toolSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolSave.Click
        MyMessageBox.Show("Not supported in this release")
    End Sub
    Private Sub toolPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolPrint.Click
        Try
            CursorBusy()
            MyMessageBox.Show("Not supported in this release")
        Catch exception As Exception
            HandleError(exception)
        Finally
            CursorDefault()
        End Try
    End Sub
    Private Sub toolZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolZoomOut.Click
        Try
            CursorBusy()
            ImageControl1.ZoomOut()
        Catch exception As Exception
            HandleError(exception)
        Finally
            CursorDefault()
        End Try
    End Sub
    Private Sub toolRotateRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolRotateRight.Click
        Try
            CursorBusy()
            ' Rotate90FlipNone turns the image 90 degrees clockwise. The left button uses
            ' Rotate270FlipNone, which is the same as 90 degrees counterclockwise.
            ImageControl1.RotateFlip(System.Drawing.RotateFlipType.Rotate90FlipNone)
        Catch exception As Exception
            HandleError(exception)
        Finally
            CursorDefault()
        End Try
    End Sub
    Private Sub toolRotateLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolRotateLeft.Click
        Try
            CursorBusy()
            ImageControl1.RotateFlip(System.Drawing.RotateFlipType.Rotate270FlipNone)
        Catch exception As Exception
            HandleError(exception)
        Finally
            CursorDefault()
        End Try
    End Sub
    Private Sub toolActualImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolActualImage.Click
        Try
            CursorBusy()
            ' Turning stretching off, moving the origin to the top-left corner and setting the
            ' zoom to 1.0 together show the image at its pixel size, starting from its first
            ' pixel.
            ImageControl1.StretchImageToFit = False
            ImageControl1.Origin = New Point(0, 0)
            ImageControl1.ZoomFactor = 1.0
        Catch exception As Exception
            HandleError(exception)
        Finally
            CursorDefault()
        End Try
    End Sub
    Private Sub toolStretch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolStretch.Click
        Try
            CursorBusy()
            ImageControl1.StretchImageToFit = True
        Catch exception As Exception
            HandleError(exception)
        Finally
            CursorDefault()
        End Try
    End Sub
    Private Sub toolFittoScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolFittoScreen.Click
        Try
            CursorBusy()
            ImageControl1.fittoscreen()
        Catch exception As Exception
            HandleError(exception)
        Finally
            CursorDefault()
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Lets callers that already know the file open the form on it with no dialog. The path goes to
    ''' LoadImage as given, so a bad path is reported through HandleError and does not throw to the
    ''' caller.
    ''' </summary>
    Public Sub InitializeForm(ByVal imageFile As String)
        Try
            CursorBusy()
            LoadImage(imageFile)
        Catch exception As Exception
            HandleError(exception)
        Finally
            CursorDefault()
        End Try
    End Sub
End Class
End Namespace
