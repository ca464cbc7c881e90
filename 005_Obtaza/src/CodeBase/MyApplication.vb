Namespace CodeBase
    Public Class MyApplication

        ''' <summary>
        ''' Opens fileName with whatever application the shell has registered for its type, e.g. a
        ''' .pdf in the default viewer.
        ''' </summary>
        Public Shared Sub StartExternalAppForFile(ByVal fileName As String)
            Dim proc As New Process
            With proc

                '' Specify some defaults for the application.
                '' Tells Windows to use a new window
                .StartInfo.WindowStyle = ProcessWindowStyle.Normal
                '' Shows a standard error dialog if there is one.
                .StartInfo.ErrorDialog = True
                .StartInfo.UseShellExecute = True
                .StartInfo.FileName = fileName
                .Start()
            End With
        End Sub

        ''' <summary>
        ''' Arguments are passed as a single string, so any argument containing spaces must be
        ''' quoted by the caller.
        ''' </summary>
        Public Shared Sub StartExternalApplication(ByVal applicationFullPath As String, _
            ByVal arguments As String)

            Dim proc As New Process
            With proc
                ' Specify some defaults for the application.
                ' Tells Windows to use a new window
                .StartInfo.WindowStyle = ProcessWindowStyle.Normal
                ' Shows a standard error dialog if there is one.
                .StartInfo.ErrorDialog = True
                ' Specify the application you want to start.
                .StartInfo.FileName = applicationFullPath
                .StartInfo.Arguments = arguments
                ' Starts the application.
                .Start()
            End With

        End Sub

        ''' <summary>
        ''' Opens a new Explorer window on the folder and returns without waiting.
        ''' </summary>
        Public Shared Sub OpenExplorer(ByVal folderPath As String)
            Process.Start("explorer.exe", folderPath)
        End Sub
    End Class
End Namespace
