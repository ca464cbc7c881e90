' Backs up the database of a given connection to a .bak file through SQL Server Management Objects
' and can optionally zip the result and delete the original. Callers set the folder, optional
' callbacks and zip options, then call PerformBackup. Backup and zip events are relayed to plain
' delegates that callers assign through write-only properties; any delegate left unset is skipped.
' The file name is derived from the database name and the current time when the manager is
' constructed.
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer.Management.Smo
Imports Ionic.Zip
Imports Obtaza.CodeBase

Namespace Data.Core
    Public Class SQLBackupManager

        Private _currentServer As Microsoft.SqlServer.Management.Smo.Server
        Private _activeConnection As ServerConnection
        Private _zipFileName As String
        ''' <summary>
        ''' Read by PerformBackup only; DeleteOriginalFileIfZipped has an effect only when this is
        ''' True.
        ''' </summary>
        Private _createZipOutPut As Boolean = False
        Private _infoEventHandler As InformationEventHandlerDelegate
        Private _percentUpdateEventHandler As PercentCompleteEventHandlerDelegate
        Private _backupCompleteEventHandler As BackupCompleteEventHandlerDelegate
        Private _zipProgresEventHandler As ZipProgressEventHandlerDelegate
        Private _zipBeignEventHandler As ZipBeginEventHandlerDelegate
        Private _backupFileName As String
        Private _backupFolder As String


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
            Set(ByVal Value As String)
                _backupFileName = Value
            End Set
        End Property

        Public Property BackupFolder() As String
            Get
                Return _backupFolder
            End Get
            Set(ByVal Value As String)
                _backupFolder = Value
            End Set
        End Property

        ''' <summary>
        ''' Folder and file name are combined on every read, so changing either after construction
        ''' changes where the backup is written.
        ''' </summary>
        Public ReadOnly Property OutputFileName() As String
            Get
                OutputFileName = CodeBase.MyFile.Join(Me.BackupFolder, Me.BackupFileName)
            End Get
        End Property

        Public ReadOnly Property ZipFileName() As String
            Get
                Return _zipFileName
            End Get
        End Property

        ''' <summary>
        ''' Reading ActiveConnection opens the wrapped connection, so constructing the manager
        ''' already connects to the server.
        ''' </summary>
        Public Sub New(ByVal activeConnection As ServerConnection)

            _activeConnection = activeConnection

            _infoEventHandler = Nothing
            _percentUpdateEventHandler = Nothing
            _backupCompleteEventHandler = Nothing

            ' The parts are not zero-padded, so a database Sales backed up at minute 5 of hour 9
            ' gives a name ending in ".9.5.bak"; the name has minute resolution, so two backups
            ' within the same minute get the same name.
            _backupFileName = String.Format("{0}_{1}.{2}.{3}.{4}.{5}.bak", _
                                                _activeConnection.ActiveConnection.Database, _
                                                DateTime.Now.Year.ToString(), DateTime.Now.Month.ToString(), _
                                                DateTime.Now.Day, DateTime.Now.Hour.ToString(), _
                                                DateTime.Now.Minute.ToString())

        End Sub

        ''' <summary>
        ''' Builds a database backup to a single file device, runs it synchronously with events
        ''' wired, then optionally zips the file.
        ''' </summary>
        Public Sub PerformBackup()

            If _activeConnection Is Nothing Then
                Throw New Exception("Active connection has not be set, please make connection to the server before taking backup.")
            End If

            ' SMO needs its own ServerConnection built from the underlying database connection,
            ' not this project's wrapper type.
            Dim sc As New Microsoft.SqlServer.Management.Common.ServerConnection(_activeConnection.ActiveConnection)
            _currentServer = New Microsoft.SqlServer.Management.Smo.Server(sc)

            Dim oBackUp As New Backup
            Dim oDevice As BackupDeviceItem

            oBackUp.Action = BackupActionType.Database
            oBackUp.Database = _activeConnection.ActiveConnection.Database
            ' The path is opened by the SQL Server service, while the zip and delete steps below
            ' read the same path from this process.
            oDevice = New BackupDeviceItem(Me.OutputFileName, DeviceType.File)
            oBackUp.Devices.Add(oDevice)

            ' Handlers are added on a new Backup object on each call, so repeated backups do not
            ' stack handlers.
            AddHandler oBackUp.Information, AddressOf oBackUp_Information
            AddHandler oBackUp.Complete, AddressOf oBackUp_Complete
            AddHandler oBackUp.PercentComplete, AddressOf oBackUp_PercentComplete

            Try
                oBackUp.SqlBackup(_currentServer)
            Catch ex As Exception
                Throw ex
            End Try

            If _createZipOutPut = True Then
                ' The zip path is the output file path with its extension changed to zip, so
                ' Sales_x.bak becomes Sales_x.zip in the same folder.
                _zipFileName = System.IO.Path.ChangeExtension(Me.OutputFileName, "zip")
                CreateZipFile(Me.OutputFileName, Me.ZipFileName)

                ' The .bak file is deleted only after Save has returned, so a failed zip leaves it
                ' in place.
                If Me.DeleteOriginalFileIfZipped = True Then
                    System.IO.File.Delete(Me.OutputFileName)
                End If

            End If


        End Sub

        ''' <summary>
        ''' Passes only the message text of the completion notice to the caller.
        ''' </summary>
        Private Sub oBackUp_Complete(ByVal sender As Object, ByVal e As Microsoft.SqlServer.Management.Common.ServerMessageEventArgs)
            If _backupCompleteEventHandler IsNot Nothing Then
                _backupCompleteEventHandler.Invoke(e.Error.Message)
            End If
        End Sub

        Private Sub oBackUp_Information(ByVal sender As Object, ByVal e As Microsoft.SqlServer.Management.Common.ServerMessageEventArgs)
            ' Messages numbered 4035 are not forwarded; all other information messages go through
            ' with their number.
            If _infoEventHandler IsNot Nothing AndAlso e.Error.Number <> 4035 Then
                _infoEventHandler.Invoke(e.Error.Message, e.Error.Number)
            End If
        End Sub

        Private Sub oBackUp_PercentComplete(ByVal sender As Object, ByVal e As Microsoft.SqlServer.Management.Smo.PercentCompleteEventArgs)
            If _percentUpdateEventHandler IsNot Nothing Then
                _percentUpdateEventHandler.Invoke(e.Percent)
            End If
        End Sub

        ''' <summary>
        ''' Builds a one-entry archive containing the backup file and writes it to targetFileName.
        ''' </summary>
        Private Sub CreateZipFile(ByVal sourceFileName As String, ByVal targetFileName As String)
            Dim zip As ZipFile
            zip = New ZipFile
            Dim e As ZipEntry = zip.AddFile(sourceFileName)
            e.Comment = String.Format("SQL Database backup created on {0} at {1}", DateTime.Now.ToLongDateString(), DateTime.Now.ToLongTimeString())
            zip.Comment = "This zip archive was created by the CreateZip"
            AddHandler zip.SaveProgress, AddressOf zip_SaveProgress

            ' Runs before Save, so the callback receives the ZipFile and can change it before it
            ' is written.
            If _zipBeignEventHandler IsNot Nothing Then
                _zipBeignEventHandler.Invoke(zip)
            End If

            zip.Save(targetFileName)
        End Sub

        Private Sub zip_SaveProgress(ByVal sender As Object, ByVal e As Ionic.Zip.SaveProgressEventArgs)
            If _zipProgresEventHandler IsNot Nothing Then

                ' VB division gives a Double that rounds on assignment to Long, so 5,000,000 bytes
                ' reports 4883 KB; totals that round to zero skip the callback.
                Dim kBytesTotal As Long = e.TotalBytesToTransfer / 1024
                Dim kBytesTransferred As Long = e.BytesTransferred / 1024

                If kBytesTotal > 0 Then
                    _zipProgresEventHandler.Invoke(kBytesTransferred, kBytesTotal)
                End If

            End If
        End Sub

        Public Delegate Sub BackupCompleteEventHandlerDelegate(ByVal message As String)
        Public Delegate Sub InformationEventHandlerDelegate(ByVal message As String, ByVal number As Integer)
        Public Delegate Sub PercentCompleteEventHandlerDelegate(ByVal percentValue As Long)
        Public Delegate Sub ZipProgressEventHandlerDelegate(ByVal bytesTransferred As Long, ByVal totalBytesToTransfer As Long)
        Public Delegate Sub ZipBeginEventHandlerDelegate(ByVal sender As Object)

        ''' <summary>
        ''' Off by default, so zipping keeps the .bak file unless the caller asks otherwise.
        ''' </summary>
        Private _deleteFileAfterZip As Boolean = False

        Public Property DeleteOriginalFileIfZipped() As Boolean
            Get
                Return _deleteFileAfterZip
            End Get
            Set(ByVal value As Boolean)
                _deleteFileAfterZip = value
            End Set
        End Property

    End Class
End Namespace
