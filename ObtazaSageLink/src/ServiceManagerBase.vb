Imports Obtaza.Diagnostics
Imports Obtaza.SageLink.ObjectStore

''' <summary>
''' Base of the posting and import services: raises an event before and after each record and writes to the log
''' given (none when Nothing).
''' </summary>
Public MustInherit Class ServiceManagerBase
    Private ReadOnly _log As XmlLogWriter

    Public Event BeforeDataProcessing As EventHandler(Of BeforeDataProcessingEventArgs)
    Public Event AfterDataProcessing As EventHandler(Of AfterDataProcessingEventArgs)

    Protected Sub New(ByVal log As XmlLogWriter)
        _log = log
    End Sub

    Protected Sub RaiseBeforeDataProcessingEvent(ByVal e As BeforeDataProcessingEventArgs)
        RaiseEvent BeforeDataProcessing(Me, e)
    End Sub

    Protected Sub RaiseAfterDataProcessingEvent(ByVal e As AfterDataProcessingEventArgs)
        RaiseEvent AfterDataProcessing(Me, e)
    End Sub

    Protected Sub WriteLog(ByVal record As DataRecord, ByVal message As String, ByVal type As EventLogEntryType)
        WriteLog(String.Format("{0}: {1}", record.GetType().Name, message), type)
    End Sub

    Protected Sub WriteLog(ByVal message As String, ByVal type As EventLogEntryType)
        If _log IsNot Nothing Then _log.WriteEntry(message, type)
    End Sub
End Class

Public Class BeforeDataProcessingEventArgs
    Inherits EventArgs
    Public ReadOnly Property Record As DataRecord
    Public Sub New(ByVal record As DataRecord)
        Me.Record = record
    End Sub
End Class

Public Class AfterDataProcessingEventArgs
    Inherits EventArgs
    Public ReadOnly Property Record As DataRecord
    Public Sub New(ByVal record As DataRecord)
        Me.Record = record
    End Sub
End Class
