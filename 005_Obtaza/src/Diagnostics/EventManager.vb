Namespace Diagnostics
Public NotInheritable Class EventManager

    ''' <summary>
    ''' Each read builds a new SysEventEntries collection and returns a newly added entry with
    ''' RowState Added. The collection takes its connection from Application.DataServer, which must
    ''' already be set. Every read gives a separate entry, which is why each CreateEvent body reads
    ''' it only once, in a single With block.
    ''' </summary>
    Public Shared ReadOnly Property NewEvent() As SysEventEntry

        Get
            Dim events As New SysEventEntries
            Return events.AddNew
        End Get

    End Property

    ''' <summary>
    ''' Saves an entry the caller filled in. Unlike the other overloads, exceptions from Update are
    ''' not caught here and reach the caller.
    ''' </summary>
    Public Shared Sub CreateEvent(ByVal eventInfo As SysEventEntry)

        eventInfo.Update()

    End Sub

    ''' <summary>
    ''' Builds and saves an event with empty technical info. Machine name and current time are
    ''' filled in here, IsReported starts False, and LastViewedBy and ReportedBy start empty.
    ''' </summary>
    Public Shared Sub CreateEvent(ByVal eventType As String, _
                            ByVal source As String, _
                            ByVal processName As String, _
                            ByVal userName As String, _
                            ByVal description As String)

        ' Any failure, including an unset data server, is caught and its message written to the
        ' Windows event log under the product name instead of reaching the caller.
        Try
            With NewEvent
                .EventType = eventType
                .ProcessName = processName
                .Source = source
                .UserName = userName
                .ComputerName = My.Computer.Name
                .Description = description
                ' EventDate and RecordTimeStamp each call Date.Now separately, so the two values
                ' may differ slightly.
                .EventDate = Date.Now
                .IsReported = False
                .LastViewedBy = String.Empty
                .RecordTimeStamp = Date.Now
                .ReportedBy = String.Empty
                .TechnicalInfo = String.Empty
                ' DBNull.Value is the ADO.NET marker for a database null, so no screen state is
                ' stored with the event.
                .ScreenState = DBNull.Value
                .Update()
            End With
        Catch ex As Exception
            EventLog.WriteEntry(My.Application.Info.ProductName, ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Same as the five-argument overload, but stores the given technicalInfo instead of an empty
    ''' string.
    ''' </summary>
    Public Shared Sub CreateEvent(ByVal eventType As String, _
                            ByVal source As String, _
                            ByVal processName As String, _
                            ByVal userName As String, _
                            ByVal description As String, _
                            ByVal technicalInfo As String)

        Try
            With NewEvent
                .EventType = eventType
                .ProcessName = processName
                .Source = source
                .UserName = userName
                .ComputerName = My.Computer.Name
                .Description = description
                .EventDate = Date.Now
                .IsReported = False
                .LastViewedBy = String.Empty
                .RecordTimeStamp = Date.Now
                .ReportedBy = String.Empty
                .TechnicalInfo = technicalInfo
                .ScreenState = DBNull.Value
                .Update()
            End With

        Catch ex As Exception
            EventLog.WriteEntry(My.Application.Info.ProductName, ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Adds customInfo1; CustomInfo2 to CustomInfo4 are not assigned and keep whatever value a new
    ''' entry starts with.
    ''' </summary>
    Public Shared Sub CreateEvent(ByVal eventType As String, _
                            ByVal source As String, _
                            ByVal processName As String, _
                            ByVal userName As String, _
                            ByVal description As String, _
                            ByVal technicalInfo As String, _
                            ByVal customInfo1 As String)

        Try
            With NewEvent
                .EventType = eventType
                .ProcessName = processName
                .Source = source
                .UserName = userName
                .ComputerName = My.Computer.Name
                .Description = description
                .EventDate = Date.Now
                .CustomInfo1 = customInfo1
                .IsReported = False
                .LastViewedBy = String.Empty
                .RecordTimeStamp = Date.Now
                .ReportedBy = String.Empty
                .TechnicalInfo = technicalInfo
                .ScreenState = DBNull.Value
                .Update()
            End With
        Catch ex As Exception
            EventLog.WriteEntry(My.Application.Info.ProductName, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Also sets customInfo2; CustomInfo3 and CustomInfo4 are still left unassigned.
    ''' </summary>
    Public Shared Sub CreateEvent(ByVal eventType As String, _
                            ByVal source As String, _
                            ByVal processName As String, _
                            ByVal userName As String, _
                            ByVal description As String, _
                            ByVal technicalInfo As String, _
                            ByVal customInfo1 As String, _
                            ByVal customInfo2 As String)

        Try
            With NewEvent
                .EventType = eventType
                .ProcessName = processName
                .Source = source
                .UserName = userName
                .ComputerName = My.Computer.Name
                .Description = description
                .EventDate = Date.Now
                .CustomInfo1 = customInfo1
                .CustomInfo2 = customInfo2
                .IsReported = False
                .LastViewedBy = String.Empty
                .RecordTimeStamp = Date.Now
                .ReportedBy = String.Empty
                .TechnicalInfo = technicalInfo
                .ScreenState = DBNull.Value
                .Update()
            End With
        Catch ex As Exception
            EventLog.WriteEntry(My.Application.Info.ProductName, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' EventType is always Information here and all four custom fields are filled; technical info
    ''' is stored as an empty string.
    ''' </summary>
    Public Shared Sub CreateInfoEvent(ByVal source As String,
                                      ByVal processName As String,
                                      ByVal userName As String,
                                      ByVal description As String,
                                      ByVal customInfo1 As String,
                                      ByVal customInfo2 As String,
                                      ByVal customInfo3 As String,
                                      ByVal customInfo4 As String)
        Try
            With NewEvent
                .EventType = EventEntryType.Information
                .ProcessName = processName
                .Source = source
                .UserName = userName
                .ComputerName = My.Computer.Name
                .CustomInfo1 = customInfo1
                .CustomInfo2 = customInfo2
                .CustomInfo3 = customInfo3
                .CustomInfo4 = customInfo4
                .Description = description
                .EventDate = Date.Now
                .IsReported = False
                .LastViewedBy = String.Empty
                .RecordTimeStamp = Date.Now
                .ReportedBy = String.Empty
                .TechnicalInfo = String.Empty
                .ScreenState = DBNull.Value
                .Update()
            End With
        Catch ex As Exception
            EventLog.WriteEntry(My.Application.Info.ProductName, ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Same steps as CreateInfoEvent, but the EventType is Warning.
    ''' </summary>
    Public Shared Sub CreateWarning(ByVal source As String,
                                    ByVal processName As String,
                                    ByVal userName As String,
                                    ByVal description As String,
                                    ByVal customInfo1 As String,
                                    ByVal customInfo2 As String,
                                    ByVal customInfo3 As String,
                                    ByVal customInfo4 As String)
        Try
            With NewEvent
                .EventType = EventEntryType.Warning
                .ProcessName = processName
                .Source = source
                .UserName = userName
                .ComputerName = My.Computer.Name
                .CustomInfo1 = customInfo1
                .CustomInfo2 = customInfo2
                .CustomInfo3 = customInfo3
                .CustomInfo4 = customInfo4
                .Description = description
                .EventDate = Date.Now
                .IsReported = False
                .LastViewedBy = String.Empty
                .RecordTimeStamp = Date.Now
                .ReportedBy = String.Empty
                .TechnicalInfo = String.Empty
                .ScreenState = DBNull.Value
                .Update()
            End With
        Catch ex As Exception
            EventLog.WriteEntry(My.Application.Info.ProductName, ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Full error overload. Each of the shorter CreateErrorEvent overloads calls this one and
    ''' passes String.Empty for the arguments it lacks.
    ''' </summary>
    Public Shared Sub CreateErrorEvent(ByVal source As String, _
                                ByVal processName As String, _
                                ByVal userName As String, _
                                ByVal description As String, _
                                ByVal technicalInfo As String, _
                                ByVal customInfo1 As String, _
                                ByVal customInfo2 As String, _
                                ByVal customInfo3 As String, _
                                ByVal customInfo4 As String)

        Try
            With NewEvent
                .EventType = EventEntryType.[Error]
                .ProcessName = processName
                .Source = source
                .UserName = userName
                .ComputerName = My.Computer.Name
                .CustomInfo1 = customInfo1
                .CustomInfo2 = customInfo2
                .CustomInfo3 = customInfo3
                .CustomInfo4 = customInfo4
                .Description = description
                .EventDate = Date.Now
                .IsReported = False
                .LastViewedBy = String.Empty
                .RecordTimeStamp = Date.Now
                .ReportedBy = String.Empty
                .TechnicalInfo = technicalInfo
                .ScreenState = DBNull.Value
                .Update()
            End With
        Catch ex As Exception
            EventLog.WriteEntry(My.Application.Info.ProductName, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' technicalInfo, customInfo3 and customInfo4 are passed on as empty strings.
    ''' </summary>
    Public Shared Sub CreateErrorEvent(ByVal source As String,
                                ByVal processName As String,
                                ByVal userName As String,
                                ByVal description As String,
                                ByVal customInfo1 As String,
                                ByVal customInfo2 As String)
        CreateErrorEvent(source, processName, userName, description, String.Empty, customInfo1, customInfo2, String.Empty, String.Empty)
    End Sub

    ''' <summary>
    ''' With no user name given, the literal "System" is recorded. For example,
    ''' CreateErrorEvent("Import", "Nightly", "Timeout") stores UserName "System" and empty
    ''' technical and custom fields.
    ''' </summary>
    Public Shared Sub CreateErrorEvent(ByVal source As String,
                                ByVal processName As String,
                                ByVal description As String)
        CreateErrorEvent(source, processName, "System", description, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)
    End Sub

    ''' <summary>
    ''' Passes the given user name and leaves technical info and all custom fields empty.
    ''' </summary>
    Public Shared Sub CreateErrorEvent(ByVal source As String,
                                ByVal processName As String,
                                ByVal userName As String,
                                ByVal description As String)
        CreateErrorEvent(source, processName, userName, description, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)
    End Sub

    ''' <summary>
    ''' Keeps technicalInfo and leaves all four custom fields empty.
    ''' </summary>
    Public Shared Sub CreateErrorEvent(ByVal source As String,
                                       ByVal processName As String,
                                       ByVal userName As String,
                                       ByVal description As String,
                                       ByVal technicalInfo As String)
        CreateErrorEvent(source, processName, userName, description, technicalInfo, String.Empty, String.Empty, String.Empty, String.Empty)
    End Sub

End Class
End Namespace
