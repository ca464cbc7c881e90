Imports System.Reflection
Imports System.IO

Namespace Diagnostics
''' <summary>
''' Writes a plain-text log to a temp file that Initialize opens. Entries are appended in call
''' order, and Save adds a footer, closes the writer and moves the temp file into the requested
''' folder. Initialize must run before any write, and writes after Save fail because the writer is
''' already closed.
''' </summary>
Public Class LogFileWriter
    Implements ILogger

    Dim _writer As StreamWriter
    Dim _appInfo As ApplicationServices.AssemblyInfo
    Dim _tempFileName As String
    Dim _logFileName As String
    ''' <summary>
    ''' Set to True when an Error-typed entry is written; callers can read or reset it through
    ''' HasErrorEntry.
    ''' </summary>
    Dim _errorEntryExists As Boolean = False


    ''' <summary>
    ''' Passes an empty title, so the header has no title line.
    ''' </summary>
    Public Sub Initialize(ByVal applicationInfo As ApplicationServices.AssemblyInfo) Implements ILogger.Initialize
        Me.Initialize("", applicationInfo)
    End Sub

    ''' <summary>
    ''' Names the saved file from the product name and the current time in ddMMMyyHHmmss form, that
    ''' is day, abbreviated month, two-digit year, hour, minute and second. File.Move throws if a
    ''' file with that name already exists.
    ''' </summary>
    Public Function Save(ByVal folderPath As String) As String Implements ILogger.Save

        WriteEntry()
        WriteEntry("****************************************End of log file*****************************************************")

        ' Once closed, the writer cannot be reopened, so any later WriteEntry call throws.
        _writer.Flush()
        _writer.Close()
        _logFileName = CodeBase.MyFile.Join(folderPath, String.Format("{0}_{1}.log", _appInfo.ProductName, Now.ToString("ddMMMyyHHmmss")))
        File.Move(_tempFileName, _logFileName)
        Return _logFileName

    End Function

    ''' <summary>
    ''' Writes the message as-is, with no type label and no change to the error flag.
    ''' </summary>
    Public Sub WriteEntry(ByVal message As String)
        _writer.WriteLine(message)
    End Sub

    Public Sub WriteEntry()
        _writer.WriteLine()
    End Sub

    Public Sub WriteStartTime()
        WriteEntry(String.Format("Process started at {0}", Date.Now.ToString("HH:mm:ss")), System.Diagnostics.EventLogEntryType.Information)
    End Sub

    Public Sub WriteEndTime()
        WriteEntry(String.Format("Process ended at {0}", Date.Now.ToString("HH:mm:ss")), System.Diagnostics.EventLogEntryType.Information)
    End Sub

    ''' <summary>
    ''' Writes the type label first, then the message on the same line; for example, an Error entry
    ''' "Disk full" becomes "ERROR     : Disk full".
    ''' </summary>
    Public Sub WriteEntry(ByVal message As String, ByVal type As EventLogEntryType) Implements ILogger.WriteEntry
        WriteEntryType(type)
        _writer.WriteLine(message)
    End Sub

    Public Sub WriteSeparator() Implements ILogger.WriteSeparator
        WriteEntry("-------------------------------------------------------------------------------------------------------------------")
    End Sub

    Private Sub WriteEntryType(ByVal type As EventLogEntryType)

        ' Labels are padded to 10 characters so messages line up in a column. FailureAudit matches
        ' no case and gets no label.
        Dim padwidth As Integer = 10

        Select Case type
            Case EventLogEntryType.Error
                ' Only Error entries set the flag; the other types leave it unchanged.
                _errorEntryExists = True
                _writer.Write(String.Format("{0}{1}", "ERROR".PadRight(padwidth), ": "))
            Case EventLogEntryType.Information
                _writer.Write(String.Format("{0}{1}", "INFO".Padright(padwidth), ": "))
            Case EventLogEntryType.Warning
                _writer.Write(String.Format("{0}{1}", "WARNING".Padright(padwidth), ": "))
            Case EventLogEntryType.SuccessAudit
                _writer.Write(String.Format("{0}{1}", "SUCCESS".Padright(padwidth), ": "))
        End Select

    End Sub

    ''' <summary>
    ''' Writes a tab without a newline, so the next entry on that line starts indented.
    ''' </summary>
    Public Sub DoIndent()
        _writer.Write(Chr(9))
    End Sub

    ''' <summary>
    ''' Stays Nothing until one of the Save overloads has run.
    ''' </summary>
    Public ReadOnly Property FileName() As String Implements ILogger.FileName
        Get
            Return _logFileName
        End Get
    End Property



    ''' <summary>
    ''' Saves the log to a physical file.
    ''' </summary>
    ''' <param name="folderPath">The folder path where the file must be saved.</param>
    ''' <param name="fileName">File name to be used.</param>
    ''' <param name="overwrite">Indicates whether the file with same name should be overwritten.</param>
    ''' <remarks>When the parameter value specified for overwrite is False and if we called this method twice specifying same file name, in some 
    ''' cases a "Process cannot access ..." error will be thrown, because file will be locked.</remarks>
    Public Function Save(ByVal folderPath As String, ByVal fileName As String, ByVal overwrite As Boolean) As String Implements ILogger.Save

        WriteEntry()
        WriteEntry("****************************************End of log file*****************************************************")

        _writer.Flush()
        _writer.Close()
        ' ".log" is appended to the given name. If that file exists, overwrite deletes it;
        ' otherwise a _ddMMMyyHHmmss suffix is added, so "report" is saved as report_ followed by
        ' the timestamp and ".log".
        _logFileName = CodeBase.MyFile.Join(folderPath, String.Format("{0}.log", fileName))

        If File.Exists(_logFileName) Then
            If overwrite Then
                File.Delete(_logFileName)
            Else
                _logFileName = CodeBase.MyFile.Join(folderPath, String.Format("{0}_{1}.log", fileName, Now.ToString("ddMMMyyHHmmss")))
            End If
        End If

        File.Move(_tempFileName, _logFileName)
        Return _logFileName

    End Function

    ''' <summary>
    ''' Writes the status as an unlabelled line only; it neither closes the writer nor saves the
    ''' file.
    ''' </summary>
    Public Sub Close(ByVal status As String) Implements ILogger.Close
        WriteEntry(status)
    End Sub

    ''' <summary>
    ''' Opens a new temp file and writes the header: start banner, optional title, product name,
    ''' executing directory, generation time, closing banner and a blank line.
    ''' </summary>
    Public Sub Initialize(ByVal title As String, ByVal applicationInfo As ApplicationServices.AssemblyInfo) Implements ILogger.Initialize

        ' Save the reference of application info
        _appInfo = applicationInfo

        _tempFileName = My.Computer.FileSystem.GetTempFileName()
        _writer = File.CreateText(_tempFileName)
        WriteEntry("****************************************Start of log file*****************************************************")

        ' Calling Trim on Nothing throws, so a title must be passed as a string; the other
        ' Initialize overloads pass "" for no title.
        If title.Trim <> String.Empty Then
            WriteEntry(title)
        End If

        WriteEntry(String.Format("Application      :{0}", _appInfo.ProductName))
        WriteEntry(String.Format("Executing Path   :{0}", _appInfo.DirectoryPath))
        WriteEntry(String.Format("Date Generated   :{0}", Date.Now.ToString("dd MMM yyyy HH:mm")))
        WriteEntry("************************************************************************************************************")
        WriteEntry()

    End Sub

    ''' <summary>
    ''' True after any Error entry since this instance was initialized or the flag was last reset.
    ''' </summary>
    Public Property HasErrorEntry() As Boolean Implements ILogger.HasErrorEntry
        Get
            Return _errorEntryExists
        End Get
        Set(ByVal value As Boolean)
            _errorEntryExists = value
        End Set
    End Property

    ''' <summary>
    ''' The tab goes after the type label but before the text, giving for example "INFO      : "
    ''' followed by a tab and the message.
    ''' </summary>
    Public Sub WriteTabbedEntry(ByVal message As String, ByVal type As EventLogEntryType) Implements ILogger.WriteTabbedEntry

        Dim tabbedMessage As String

        tabbedMessage = String.Format("{0}{1}", Chr(9), message)
        WriteEntry(tabbedMessage, type)

    End Sub

    ''' <summary>
    ''' Formats up to five string arguments with String.Format and writes the result as a typed
    ''' entry; the overloads below do the same with fewer arguments.
    ''' </summary>
    Public Sub WriteEntry(ByVal format As String, ByVal arg0 As String, ByVal arg1 As String, ByVal arg2 As String, ByVal arg3 As String, ByVal arg4 As String, ByVal type As EventLogEntryType) Implements ILogger.WriteEntry
        Dim message As String
        message = String.Format(format, arg0, arg1, arg2, arg3, arg4)
        WriteEntry(message, type)
    End Sub

    Public Sub WriteEntry(ByVal format As String, ByVal arg0 As String, ByVal arg1 As String, ByVal arg2 As String, ByVal arg3 As String, ByVal type As EventLogEntryType) Implements ILogger.WriteEntry
        Dim message As String
        message = String.Format(format, arg0, arg1, arg2, arg3)
        WriteEntry(message, type)
    End Sub

    Public Sub WriteEntry(ByVal format As String, ByVal arg0 As String, ByVal arg1 As String, ByVal arg2 As String, ByVal type As EventLogEntryType) Implements ILogger.WriteEntry
        Dim message As String
        message = String.Format(format, arg0, arg1, arg2)
        WriteEntry(message, type)
    End Sub


    Public Sub WriteEntry(ByVal format As String, ByVal arg0 As String, ByVal arg1 As String, ByVal type As EventLogEntryType) Implements ILogger.WriteEntry
        Dim message As String
        message = String.Format(format, arg0, arg1)
        WriteEntry(message, type)
    End Sub

    Public Sub WriteEntry(ByVal format As String, ByVal arg0 As String, ByVal type As EventLogEntryType) Implements ILogger.WriteEntry
        Dim message As String
        message = String.Format(format, arg0)
        WriteEntry(message, type)
    End Sub

    ''' <summary>
    ''' Wraps the assembly in an AssemblyInfo, so the product name and directory in the header come
    ''' from that assembly.
    ''' </summary>
    Public Sub Initialize1(ByVal title As String, ByVal assembly As System.Reflection.Assembly) Implements ILogger.Initialize
        Me.Initialize(title, New ApplicationServices.AssemblyInfo(assembly))
    End Sub

    Public Sub Initialize1(ByVal assembly As System.Reflection.Assembly) Implements ILogger.Initialize
        Me.Initialize1("", assembly)
    End Sub


End Class
End Namespace
