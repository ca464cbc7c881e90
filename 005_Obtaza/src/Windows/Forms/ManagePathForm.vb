' Lets the user view and edit a set of folder paths (import, export, report, archive, output,
' error, log) through an embedded DefaultPathsUserControl1. Every public property is a
' pass-through to that control, so the form holds no path state of its own. A caller sets the
' paths and enable flags, shows the form, and reads the same properties back afterwards. Pressing
' OK runs the control's validation before the form reports success and closes.
Namespace Windows.Forms
Public Class ManagePathForm

    Private _enableExport As Boolean = True
    Private _enableImport As Boolean = True
    Private _enableReportPath As Boolean = True
    Private _enableArchivePath As Boolean = True
    Private _enableOutputPath As Boolean = True
    Private _enableErrorPath As Boolean = True
    Private _enableLogPath As Boolean = True


#Region " Properties "

    ''' <summary>
    ''' Each Enable* property reads and writes the matching flag on DefaultPathsUserControl1
    ''' directly. Setting one before or after the dialog is shown changes the embedded control at
    ''' once, because the form keeps no separate copy.
    ''' </summary>
    Public Property EnableExportPath() As Boolean
        Get
            Return DefaultPathsUserControl1.EnableExportPath
        End Get
        Set(ByVal Value As Boolean)
            DefaultPathsUserControl1.EnableExportPath = Value
        End Set
    End Property
    Public Property EnableImportPath() As Boolean
        Get
            Return DefaultPathsUserControl1.EnableImportPath
        End Get
        Set(ByVal Value As Boolean)
            DefaultPathsUserControl1.EnableImportPath = Value
        End Set
    End Property
    Public Property EnableReportPath() As Boolean
        Get
            Return DefaultPathsUserControl1.EnableReportPath
        End Get
        Set(ByVal Value As Boolean)
            DefaultPathsUserControl1.EnableReportPath = Value
        End Set
    End Property
    Public Property EnableArchivePath() As Boolean
        Get
            Return DefaultPathsUserControl1.EnableArchivePath
        End Get
        Set(ByVal Value As Boolean)
            DefaultPathsUserControl1.EnableArchivePath = Value
        End Set
    End Property
    Public Property EnableOutputPath() As Boolean
        Get
            Return DefaultPathsUserControl1.EnableOutputPath
        End Get
        Set(ByVal Value As Boolean)
            DefaultPathsUserControl1.EnableOutputPath = Value
        End Set
    End Property
    Public Property EnableErrorPath() As Boolean
        Get
            Return DefaultPathsUserControl1.EnableErrorPath
        End Get
        Set(ByVal Value As Boolean)
            DefaultPathsUserControl1.EnableErrorPath = Value
        End Set
    End Property
    Public Property EnableLogPath() As Boolean
        Get
            Return DefaultPathsUserControl1.EnableLogPath
        End Get
        Set(ByVal Value As Boolean)
            DefaultPathsUserControl1.EnableLogPath = Value
        End Set
    End Property
    ''' <summary>
    ''' The path properties pass through to the control in the same way. Reading them after the
    ''' dialog closes returns whatever the control holds at that moment, including any edits the
    ''' user typed.
    ''' </summary>
    Public Property ErrorPath() As String
        Get
            Return DefaultPathsUserControl1.ErrorPath
        End Get
        Set(ByVal Value As String)
            DefaultPathsUserControl1.ErrorPath = Value
        End Set
    End Property
    Public Property ImportPath() As String
        Get
            Return DefaultPathsUserControl1.ImportPath
        End Get
        Set(ByVal Value As String)
            DefaultPathsUserControl1.ImportPath = Value
        End Set
    End Property
    Public Property ExportPath() As String
        Get
            Return DefaultPathsUserControl1.ExportPath
        End Get
        Set(ByVal Value As String)
            DefaultPathsUserControl1.ExportPath = Value
        End Set
    End Property

    Public Property OutputPath() As String
        Get
            Return DefaultPathsUserControl1.OutputPath
        End Get
        Set(ByVal Value As String)
            DefaultPathsUserControl1.OutputPath = Value
        End Set
    End Property

    Public Property ArchivePath() As String
        Get
            Return DefaultPathsUserControl1.ArchivePath
        End Get
        Set(ByVal Value As String)
            DefaultPathsUserControl1.ArchivePath = Value
        End Set
    End Property
    Public Property LogPath() As String
        Get
            Return DefaultPathsUserControl1.LogPath
        End Get
        Set(ByVal Value As String)
            DefaultPathsUserControl1.LogPath = Value
        End Set
    End Property

    Public Property ReportPath() As String
        Get
            Return DefaultPathsUserControl1.ReportPath
        End Get
        Set(ByVal Value As String)
            DefaultPathsUserControl1.ReportPath = Value
        End Set
    End Property


#End Region

    ''' <summary>
    ''' Validates the paths, then accepts and closes the dialog; any exception is routed to
    ''' HandleError instead.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            CursorBusy()
#Region " Validate Paths "
            ' If ValidatePaths throws, execution jumps straight to the Catch. DialogResult is then
            ' left unset and Close is skipped, so the dialog stays open for the user to correct
            ' the input.
            DefaultPathsUserControl1.ValidatePaths()
#End Region
            ' A ShowDialog caller sees OK only when validation has completed without an exception.
            DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            HandleError(ex)
        Finally
            ' The cursor is restored on both the success path and the error path.
            CursorDefault()
        End Try
    End Sub

    ''' <summary>
    ''' Only the busy cursor is shown and then restored here; no path values are loaded. Any initial
    ''' values come from properties set on the form or from the control's own state.
    ''' </summary>
    Private Sub ManagePathForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            CursorBusy()
        Catch ex As Exception
            HandleError(ex)
        Finally
            CursorDefault()
        End Try
    End Sub

End Class
End Namespace
