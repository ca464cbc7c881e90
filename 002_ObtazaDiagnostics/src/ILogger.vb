' Declares the logging contract. A logger is first initialized with an optional title and either
' VB application AssemblyInfo or a reflection Assembly. It then receives plain, formatted or
' tabbed entries, each tagged with an EventLogEntryType, along with separators, and is closed with
' a status string. It also exposes a settable error flag, a read-only FileName, and can be saved
' to a folder, returning a String.
Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices

''*********************************************************************************************************************
'' Class: Logger
''
'' Description: ILogger interface for the logger class.
''
'' Notes:
'' * All the properties defined here must be implemented in their related bizlayer class.
'' * The datalayer class "Logger" may implement all other properties.
''*********************************************************************************************************************

Public Interface ILogger
    Sub Initialize(ByVal title As String, ByVal applicationInfo As AssemblyInfo)
    '**************************************************************************************************************
    'Overload methods to support the Assembly version number directly
    '**************************************************************************************************************
    Sub Initialize(ByVal applicationInfo As AssemblyInfo)
    Sub Initialize(ByVal title As String, ByVal assembly As Assembly)
    Sub Initialize(ByVal assembly As Assembly)
    Sub WriteEntry(ByVal message As String, ByVal type As EventLogEntryType)
    ''' <summary>
    ''' Each following overload adds one more String argument, up to five, and always keeps the
    ''' entry type as the last parameter.
    ''' </summary>
    Sub WriteEntry(ByVal format As String, ByVal arg0 As String, ByVal type As EventLogEntryType)
    Sub WriteEntry(ByVal format As String, ByVal arg0 As String, ByVal arg1 As String, ByVal type As EventLogEntryType)
    Sub WriteEntry(ByVal format As String, ByVal arg0 As String, ByVal arg1 As String, ByVal arg2 As String, ByVal type As EventLogEntryType)
    Sub WriteEntry(ByVal format As String, ByVal arg0 As String, ByVal arg1 As String, ByVal arg2 As String, ByVal arg3 As String, ByVal type As EventLogEntryType)
    Sub WriteEntry(ByVal format As String, ByVal arg0 As String, ByVal arg1 As String, _
        ByVal arg2 As String, ByVal arg3 As String, ByVal arg4 As String, ByVal type As EventLogEntryType)

    Sub WriteTabbedEntry(ByVal message As String, ByVal type As EventLogEntryType)
    Sub WriteSeparator()
    Sub Close(ByVal status As String)
    Property HasErrorEntry() As Boolean
    ''' <summary>
    ''' The shorter Save takes only a folder; the longer one also names the file and says whether an
    ''' existing file may be overwritten.
    ''' </summary>
    Function Save(ByVal folderPath As String) As String
    Function Save(ByVal folderPath As String, ByVal fileName As String, ByVal overwrite As Boolean) As String
    ReadOnly Property FileName() As String
End Interface
