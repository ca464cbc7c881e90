''' <summary>
''' Library exception types. Every class here after AvException derives from it, and each of those
''' overrides Message to build its text from constructor arguments, fixed wording or project
''' resource strings. Constructor arguments are stored in private fields and read only when Message
''' is called, so resource-based text reflects the resources at that moment.
''' </summary>
Public Class AvException
    Inherits Exception
End Class

Public Class AvCriticalError
    Inherits AvException

    Private _procedureName As String
    Private _message As String

    ''' <summary>
    ''' Only the procedure name reaches Message. ex must not be Nothing, because its Message is read
    ''' here.
    ''' </summary>
    Public Sub New(ByVal procedureName As String, ByVal ex As Exception)
        _procedureName = procedureName
        _message = ex.Message
    End Sub

    Public Overrides ReadOnly Property Message As String
        Get
            Return String.Format("Critical error occured while executing procedure {0}", _procedureName)
        End Get
    End Property
End Class

Public Class AvInvalidConnectionException
    Inherits AvException

    Public Overrides ReadOnly Property Message As String
        Get
            Return "Unable to connect to database, connection string specified is invalid."
        End Get
    End Property
End Class

Public Class AvFileNotFoundException
    Inherits AvException

    Private _fileName As String

    Public Sub New(ByVal fileName As String)
        _fileName = fileName
    End Sub

    Public Overrides ReadOnly Property Message As String
        Get
            ' The file name goes at the end of the text; a Nothing name renders as empty text.
            Return String.Format("System was unable to locate the file {0}", _fileName)
        End Get
    End Property
End Class

Public Class AvInvalidFolderPathException
    Inherits AvException

    Private _path As String

    Public Sub New(ByVal path As String)
        _path = path
    End Sub

    Public Overrides ReadOnly Property Message As String
        Get
            Return String.Format("Path specified could not be located on the computer{0}", _path)
        End Get
    End Property
End Class

Public Class AvAppDataServerNotInitializedException
    Inherits AvException

    Public Overrides ReadOnly Property Message As String
        Get
            Return "Unable to execute command as Application.DataServer is not initialized or is invalid."
        End Get
    End Property
End Class

''' <summary>
''' It is named without the Av prefix but still derives from AvException, so handlers catching
''' AvException receive it too.
''' </summary>
Public Class InvalidXGridColumnException
    Inherits AvException

    Private _columnName As String

    Public Sub New(ByVal columnName As String)
        _columnName = columnName
    End Sub

    Public Overrides ReadOnly Property Message As String
        Get
            ' The resource text is used as a format string, with the column name as argument 0.
            Return String.Format(My.Resources.XGridColumnNotFoundMessage, _columnName)
        End Get
    End Property
End Class

Public Class AvUserInputValidationFailureException
    Inherits AvException

    Public Overrides ReadOnly Property Message As String
        Get
            Return My.Resources.DataValidationFailure
        End Get
    End Property
End Class

Public Class AvCodeNotImplementedException
    Inherits AvException

    Private _libraryName As String = String.Empty
    Private _procName As String = String.Empty
    Private _stackTrace As String = String.Empty

    Public Sub New(ByVal library As String, ByVal procName As String)
        _libraryName = library
        _procName = procName
    End Sub

    ''' <summary>
    ''' The resource text is formatted with the library name, procedure name and application stack
    ''' trace as arguments 0, 1 and 2. The stack trace is captured each time Message is read, not
    ''' when the exception is created.
    ''' </summary>
    Public Overrides ReadOnly Property Message As String
        Get
            Dim msg As String = My.Resources.CodeNotImplementedMessage
            msg = String.Format(msg, _libraryName, _procName, My.Application.Info.StackTrace.ToString())
            Return msg
        End Get
    End Property
End Class

''' <summary>
''' Like the other parameterless types here, it uses the default constructor and carries no data
''' beyond its fixed message.
''' </summary>
Public Class AvActiveCompanyNotInitializedException
    Inherits AvException

    Public Overrides ReadOnly Property Message As String
        Get
            Return "Active company is not initialized for the application"
        End Get
    End Property
End Class

Public Class AvSecurityTokenNotInitializedException
    Inherits AvException

    Public Overrides ReadOnly Property Message As String
        Get
            Return "Security Token not initialized for the Application. User Application.SecurityToken property to assign user security token for the library."
        End Get
    End Property
End Class

Public Class AvSystemNotInitializedException
    Inherits AvException

    Public Overrides ReadOnly Property Message As String
        Get
            Return String.Format("Application was unable to load required system information from the database. Application is not yet initialized.", vbCrLf)
        End Get
    End Property
End Class

Public Class AvAppsettingsKeyNotFoundException
    Inherits AvException

    Private _key As String

    Public Sub New(ByVal key As String)
        _key = key
    End Sub

    Public Overrides ReadOnly Property Message As String
        Get
            ' The key is appended after the fixed text, so the missing key's name ends the
            ' message.
            Return String.Format("System was unable to locate the key in AppSettings file in config file {0}", _key)
        End Get
    End Property
End Class

''' <summary>
''' Signals a user cancellation; its message is fixed text with no constructor data.
''' </summary>
Public Class AvProcessCancelledByUserException
    Inherits AvException

    Public Overrides ReadOnly Property Message As String
        Get
            Return "Process was cancelled by user"
        End Get
    End Property
End Class
