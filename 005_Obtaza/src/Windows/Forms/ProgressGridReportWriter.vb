' Writes a plain-text progress report. The constructor creates the file, or overwrites an existing
' one. WriteHeader records the process name, a timestamp and the counts. WriteEntry appends
' three-line step records, each followed by a separator. Save adds the end marker and closes the
' stream, so it must come last and only once.
Imports System.IO

Namespace Windows.Forms
Friend Class ProgressGridReportWriter
    Private _writer As StreamWriter

    Public Sub New(ByVal filePath As String)
        _writer = File.CreateText(filePath)
    End Sub
    Public Sub WriteHeader(ByVal processName As String, ByVal totalCount As Integer, ByVal errorCount As Integer, ByVal successCount As Integer, ByVal warningCount As Integer)
        Me._writer.WriteLine(processName)
        ' The timestamp is day/month/year with a 24-hour clock, written to minute precision.
        Me._writer.WriteLine(String.Format("Date:{0}", Now.ToString("dd/MM/yyyy HH:mm")))
        Me._writer.WriteLine(String.Format("Total:{0}", totalCount.ToString))
        Me._writer.WriteLine(String.Format("Error:{0}", errorCount.ToString))
        Me._writer.WriteLine(String.Format("Success:{0}", successCount.ToString))
        Me._writer.WriteLine(String.Format("Warning:{0}", warningCount.ToString))
        WriteSeparator()
    End Sub
    Public Sub WriteEntry(ByVal stepName As String, ByVal status As String, ByVal message As String)
        Me._writer.WriteLine(stepName)
        Me._writer.WriteLine(status)
        Me._writer.WriteLine(message)
        WriteSeparator()
    End Sub
    Public Sub WriteSeparator()
        Me._writer.WriteLine("-------------------------------------------------------------------------------------------------------------------")

    End Sub
    ''' <summary>
    ''' Writes a tab with no line break, so it indents whatever is written next on the same line.
    ''' </summary>
    Public Sub DoIndent()
        Me._writer.Write(ControlChars.Tab)
    End Sub
    ''' <summary>
    ''' After this the writer is closed, and any later Write call throws ObjectDisposedException.
    ''' </summary>
    Public Sub Save()
        Me._writer.WriteLine("****************************************End of report *****************************************************")
        Me._writer.Flush()
        Me._writer.Close()
        Me._writer.Dispose()
    End Sub
End Class
End Namespace
