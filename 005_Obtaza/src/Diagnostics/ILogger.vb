' Declares the contract for a logger that is set up with application details and an optional
' title. It then takes entries, each tagged with an EventLogEntryType, and has a separator and a
' closing status. Its text can be saved to a folder, and it exposes a read-only FileName and a
' settable HasErrorEntry flag.
Imports System.Diagnostics
Imports System.Reflection
Imports System.Runtime.CompilerServices

Namespace Diagnostics
    ''' <summary>
    ''' Logger Utility
    ''' </summary>
    ''' <remarks></remarks>
    Public Interface ILogger

#Region "Properties"
        ReadOnly Property FileName() As String
        Property HasErrorEntry() As Boolean
#End Region


#Region "Initialize"
        ''' <summary>
        ''' Application details come either as a VisualBasic AssemblyInfo or as a reflection
        ''' Assembly, each with or without a title.
        ''' </summary>
        Overloads Sub Initialize(ByVal title As String, ByVal applicationInfo As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo)
        Overloads Sub Initialize(ByVal applicationInfo As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo)
        Overloads Sub Initialize(ByVal title As String, ByVal assembly As System.Reflection.Assembly)
        Overloads Sub Initialize(ByVal assembly As System.Reflection.Assembly)
#End Region

#Region "Write"
        Overloads Sub WriteEntry(ByVal message As String, ByVal type As EventLogEntryType)
        ''' <summary>
        ''' These overloads take a format string with one to five string arguments, and the entry
        ''' type always comes last.
        ''' </summary>
        Overloads Sub WriteEntry(ByVal format As String, ByVal arg0 As String, ByVal type As EventLogEntryType)
        Overloads Sub WriteEntry(ByVal format As String, ByVal arg0 As String, ByVal arg1 As String, ByVal type As EventLogEntryType)
        Overloads Sub WriteEntry(ByVal format As String, ByVal arg0 As String, ByVal arg1 As String, ByVal arg2 As String, ByVal type As EventLogEntryType)
        Overloads Sub WriteEntry(ByVal format As String, ByVal arg0 As String, ByVal arg1 As String, ByVal arg2 As String, ByVal arg3 As String, ByVal type As EventLogEntryType)
        Overloads Sub WriteEntry(ByVal format As String, ByVal arg0 As String, ByVal arg1 As String, ByVal arg2 As String, ByVal arg3 As String, ByVal arg4 As String, ByVal type As EventLogEntryType)
        Sub WriteTabbedEntry(ByVal message As String, ByVal type As EventLogEntryType)
        Sub WriteSeparator()
        Sub Close(ByVal status As String)
#End Region

#Region "Save"
        ''' <summary>
        ''' Both Save overloads return a String; the longer one also names the file and says whether
        ''' an existing file may be overwritten.
        ''' </summary>
        Overloads Function Save(ByVal folderPath As String) As String
        Overloads Function Save(ByVal folderPath As String, ByVal fileName As String, ByVal overwrite As Boolean) As String
#End Region

    End Interface

End Namespace
