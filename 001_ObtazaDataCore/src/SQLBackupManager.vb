' Runs an SMO full database backup of the database that a given ServerConnection is on, writing a
' .bak file to BackupFolder joined with BackupFileName, and can then pack it into a zip with
' DotNetZip and delete the .bak. The caller builds the manager, sets the folder, options and
' delegate handlers, and then calls PerformBackup. During the backup, SMO's Information, Complete
' and PercentComplete events, and the zip's SaveProgress events, are passed on to whichever
' handlers are set. ZipFileName gets a value only after a backup that was zipped.
Imports Obtaza.CodeBase


Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer.Management.Smo
Imports Ionic.Zip
Public Class SQLBackupManager
    ''' <summary>
    ''' Rebuilt on every PerformBackup call from the connection string.
    ''' </summary>
    Private _currentServer As Server
    Private _activeConnection As ServerConnection
    ''' <summary>
    ''' Stays Nothing until PerformBackup writes a zip.
    ''' </summary>
    Private _zipFileName As String
    Private _createZipOutPut As Boolean
    Private _infoEventHandler As InformationEventHandlerDelegate
    Private _percentUpdateEventHandler As PercentCompleteEventHandlerDelegate
    Private _backupCompleteEventHandler As BackupCompleteEventHandlerDelegate
    Private _zipProgresEventHandler As ZipProgressEventHandlerDelegate
    Private _zipBeignEventHandler As ZipBeginEventHandlerDelegate
    Private _backupFileName As String
    Private _backupFolder As String
    Private _deleteFileAfterZip As Boolean = False
    ''' <summary>
    ''' These setters are write-only; a handler left as Nothing means that event is dropped.
    ''' </summary>
    Public WriteOnly Property CreateZipOutput() As Boolean
        Set(ByVal value As Boolean)
            _createZipOutPut = value
        End Set
    End Property
    Public WriteOnly Property InfoEventHandler() As InformationEventHandlerDelegate
        Set(ByVal value As InformationEventHandlerDelegate)
            _infoEventHandler = value
        End Set
    End Property
    Public WriteOnly Property PercentCompleteEventHandler() As PercentCompleteEventHandlerDelegate
        Set(ByVal value As PercentCompleteEventHandlerDelegate)
            _percentUpdateEventHandler = value
        End Set
    End Property
    Public WriteOnly Property BackupCompleteEventHandler() As BackupCompleteEventHandlerDelegate
        Set(ByVal value As BackupCompleteEventHandlerDelegate)
            _backupCompleteEventHandler = value
        End Set
    End Property
    Public WriteOnly Property ZipProgressEventHandler() As ZipProgressEventHandlerDelegate
        Set(ByVal value As ZipProgressEventHandlerDelegate)
            _zipProgresEventHandler = value
        End Set
    End Property
    Public WriteOnly Property ZipBeginEventHandler() As ZipBeginEventHandlerDelegate
        Set(ByVal value As ZipBeginEventHandlerDelegate)
            _zipBeignEventHandler = value
        End Set
    End Property

    Public Property BackupFileName() As String
        Get
            Return _backupFileName
        End Get
        Set(ByVal value As String)
            _backupFileName = value
        End Set
    End Property

    Public Property BackupFolder() As String
        Get
            Return _backupFolder
        End Get
        Set(ByVal value As String)
            _backupFolder = value
        End Set
    End Property
    ''' <summary>
    ''' Full path of the .bak; the same value is the backup device, the zip source, and the file
    ''' that gets deleted.
    ''' </summary>
    Public ReadOnly Property OutputFileName() As String
        Get
            Return MyFile.Join(Me.BackupFolder, Me.BackupFileName)

        End Get
    End Property
    Public ReadOnly Property ZipFileName() As String
        Get
            Return _zipFileName
        End Get
    End Property

    Public Property DeleteOriginalFileIfZipped() As Boolean
        Get
            Return _deleteFileAfterZip
        End Get
        Set(ByVal value As Boolean)
            _deleteFileAfterZip = value
        End Set
    End Property
    ''' <summary>
    ''' The constructor dereferences activeConnection, and reading its ActiveConnection opens the
    ''' connection, so a reachable server is needed at construction time.
    ''' </summary>
    Public Sub New(ByVal activeConnection As ServerConnection)

        _createZipOutPut = False
        _activeConnection = activeConnection
        _infoEventHandler = Nothing
        _percentUpdateEventHandler = Nothing
        _backupCompleteEventHandler = Nothing
        ' Default name is the database name followed by year, month, day, hour and minute
        ' separated by dots, none zero-padded; month 3 and minute 5 appear as "3" and "5".
        _backupFileName = String.Format("{0}_{1}.{2}.{3}.{4}.{5}.bak", _activeConnection.ActiveConnection.Database, _
                                            DateTime.Now.Year.ToString, _
                                            DateTime.Now.Month.ToString, DateTime.Now.Day, _
                                            DateTime.Now.Hour.ToString, DateTime.Now.Minute.ToString)
    End Sub

    ''' <summary>
    ''' Backup runs first, then the optional zip, then the optional delete; a failure at any step
    ''' stops the steps after it.
    ''' </summary>
    Public Sub PerformBackup()
        If _activeConnection Is Nothing Then
            Throw New Exception("Active connection has not be set, please make connection to the server before taking backup.")
        End If
        ' Fully qualified to avoid this library's own ServerConnection. SMO takes a Microsoft.Data
        ' SqlConnection, made from the same connection string, so the backup uses the same login.
        Dim smoConnection As New Microsoft.SqlServer.Management.Common.ServerConnection(New Microsoft.Data.SqlClient.SqlConnection(_activeConnection.ConnectionString))
        ' The SMO server is built from a fresh SqlConnection, not from the open ActiveConnection.
        _currentServer = New Server(smoConnection)

        'initiate the backup object
        Dim oBackUp As New Backup

        'set the backup properties
        oBackUp.Action = BackupActionType.Database
        ' The database backed up is whichever one the active connection is currently on.
        oBackUp.Database = _activeConnection.ActiveConnection.Database

        'set the device from the selected files
        Dim oDeviceItem As New BackupDeviceItem(OutputFileName, DeviceType.File)

        'add the selected backupmedia to the backup destination
        oBackUp.Devices.Add(oDeviceItem)

        'add the information, complete and PercentComplete event handler
        AddHandler oBackUp.Information, AddressOf oBackUp_Information
        ' Handlers are attached before SqlBackup so that events raised during the synchronous
        ' backup reach the forwarding methods.
        AddHandler oBackUp.Complete, AddressOf oBackUp_Complete
        AddHandler oBackUp.PercentComplete, AddressOf oBackUp_PercentComplete


        'start the backup process
        Try
            ' SqlBackup blocks until the backup ends; an exception propagates and skips the zip
            ' step.
            oBackUp.SqlBackup(_currentServer)

        Catch ex As Exception
            Throw ex


        End Try
        If _createZipOutPut = True Then
            ' ChangeExtension only swaps the extension, so "Sales.bak" becomes "Sales.zip" in the
            ' same folder.
            _zipFileName = System.IO.Path.ChangeExtension(OutputFileName, "zip")
            CreateZipFile(OutputFileName, ZipFileName)
            ' The delete comes after zip.Save returns, so if saving throws, the .bak is kept.
            If DeleteOriginalFileIfZipped Then
                System.IO.File.Delete(OutputFileName)
            End If
        End If
    End Sub


    Private Sub oBackUp_Complete(ByVal sender As Object, ByVal e As ServerMessageEventArgs)
        If _backupCompleteEventHandler Is Nothing = False Then
            ' The message passed on is taken from e.Error of the completion event.
            _backupCompleteEventHandler.Invoke(e.Error.Message)
        End If
    End Sub


    ''' <summary>
    ''' Both the message text and its number are handed on, so the caller can filter further by
    ''' number.
    ''' </summary>
    Private Sub oBackUp_Information(ByVal sender As Object, ByVal e As ServerMessageEventArgs)
        'Pass the message on to the handler unless it is message number 4035
        If _infoEventHandler Is Nothing = False AndAlso e.Error.Number <> 4035 Then

            _infoEventHandler.Invoke(e.Error.Message, e.Error.Number)
        End If

    End Sub

    Private Sub oBackUp_PercentComplete(ByVal sender As Object, ByVal e As PercentCompleteEventArgs)

        If _percentUpdateEventHandler Is Nothing = False Then
            ' The SMO percent value is widened to Long for the delegate.
            _percentUpdateEventHandler.Invoke(e.Percent)
        End If


    End Sub


    ''' <summary>
    ''' Builds an archive with a single entry for the backup file and stamps that entry with the
    ''' local date and time. The begin handler receives the ZipFile before Save, so any change it
    ''' makes applies to the archive that is written.
    ''' </summary>
    Private Sub CreateZipFile(ByVal sourceFileName As String, ByVal targetFileName As String)
        Dim zip As New ZipFile()
        Dim entry As ZipEntry = zip.AddFile(sourceFileName)
        entry.Comment = String.Format("SQL Database backup created on {0} at {1}", DateTime.Now.ToLongDateString, DateTime.Now.ToLongTimeString)
        zip.Comment = "This zip archive was created by the CreateZip"
        ' SaveProgress is attached before Save, since the library raises it only while saving.
        AddHandler zip.SaveProgress, AddressOf zip_SaveProgress
        If _zipBeignEventHandler Is Nothing = False Then
            _zipBeignEventHandler.Invoke(zip)

        End If
        zip.Save(targetFileName)
    End Sub

    Private Sub zip_SaveProgress(ByVal sender As Object, ByVal e As SaveProgressEventArgs)

        If _zipProgresEventHandler Is Nothing = False Then

            ' "/" divides as floating point and the result is rounded on assignment to Long, with
            ' ties going to even: 1536 bytes gives 1.5, which becomes 2, and 2560 bytes gives 2.5,
            ' which also becomes 2.
            Dim totalKilobytesToTransfer As Long = e.TotalBytesToTransfer / 1024
            Dim kilobytesTransferred As Long = e.BytesTransferred / 1024


            ' Events whose total rounds to 0 KB, meaning under 512 bytes, including events that
            ' carry no byte counts, are not passed on.
            If totalKilobytesToTransfer > 0 Then
                _zipProgresEventHandler.Invoke(kilobytesTransferred, totalKilobytesToTransfer)

            End If


        End If
    End Sub

    Public Delegate Sub InformationEventHandlerDelegate(ByVal message As String, ByVal number As Integer)
    Public Delegate Sub PercentCompleteEventHandlerDelegate(ByVal percentValue As Long)

    Public Delegate Sub BackupCompleteEventHandlerDelegate(ByVal message As String)
    ''' <summary>
    ''' The values this delegate receives are kilobytes, whatever the parameter names say.
    ''' </summary>
    Public Delegate Sub ZipProgressEventHandlerDelegate(ByVal bytesTransferred As Long, ByVal totalBytesToTransfer As Long)
    ''' <summary>
    ''' The "sender" is the ZipFile that is about to be saved.
    ''' </summary>
    Public Delegate Sub ZipBeginEventHandlerDelegate(ByVal sender As Object)
End Class
