Namespace Diagnostics
''' <summary>
''' Shared string values that are stored in the EventType column of event records; EventManager's
''' typed overloads use them.
''' </summary>
Public NotInheritable Class EventEntryType
    Public Shared [Error] As String = "Error"
    Public Shared Warning As String = "Warning"
    Public Shared Information As String = "Information"
End Class
End Namespace
