Public Class MyApplication

    Public Shared Sub StartExternalAppForFile(ByVal fileName As String)
        Using proc As New Process
            proc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            proc.StartInfo.ErrorDialog = True
            proc.StartInfo.UseShellExecute = True
            ' Shell execution opens the file with its associated program.
            proc.StartInfo.FileName = fileName
            proc.Start()
        End Using
    End Sub

    Public Shared Sub StartExternalApplication(ByVal applicationFullPath As String, ByVal arguments As String)
        Using proc As New Process
            proc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            ' ErrorDialog shows the Windows error dialog when the program cannot be started.
            proc.StartInfo.ErrorDialog = True
            proc.StartInfo.FileName = applicationFullPath
            proc.StartInfo.Arguments = arguments
            proc.Start()
        End Using
    End Sub

    ''' <summary>
    ''' This function is used to open the explorer on desired folder.
    ''' </summary>
    ''' <param name="folderPath">full path of the folder</param>
    ''' <remarks>Date: 28-Jun-2007 </remarks>
    Public Shared Sub OpenExplorer(ByVal folderPath As String)
        ' The folder path is passed to explorer.exe as its argument.
        Process.Start("explorer.exe", folderPath)
    End Sub
End Class
